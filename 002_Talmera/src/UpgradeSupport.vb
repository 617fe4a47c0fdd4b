''' <summary>
''' There is one shared DAO engine, created when this module is first used.
''' </summary>
Module UpgradeSupport
	
	'DAODBEngine Definst
	'Every instance of DAODBEngine which doesn't explicitly specify
	'its parent workspace will be redirected to this instance
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass()
	
End Module
