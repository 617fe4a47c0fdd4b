''' <summary>
''' Holds one DAO.DBEngine instance shared by the whole program.
''' </summary>
Public Module UpgradeSupport
	Public DAODBEngine_definst As New DAO.DBEngine
End Module
