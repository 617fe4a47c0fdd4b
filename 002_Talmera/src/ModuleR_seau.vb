' Declares one program-wide Boolean flag, premiere_passe, shared through the module.
Option Strict Off
Option Explicit On
Module ModuleRéseau
	Public premiere_passe As Boolean
End Module
