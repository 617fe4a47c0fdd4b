'------------------------------------------------------------------------------
' Démarrage de l'application : MDIPrincipal est la fenêtre principale.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Talmera.MDIPrincipal
        End Sub
    End Class
End Namespace
