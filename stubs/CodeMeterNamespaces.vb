' Stand-in for two older .NET namespaces of the licence runtime, WibuCmNET and
' WibuHip.WibuCmNet, which the main program's files import without naming anything in them. Each
' holds one marker type so that the imports resolve; the working stand-in is CodeMeter.vb.
Option Strict On

Namespace WibuCmNET
    Public NotInheritable Class WibuCmNetNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace WibuHip.WibuCmNet
    Public NotInheritable Class WibuHipNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace
