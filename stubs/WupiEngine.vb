' Stand-in for the licence runtime's WUPI interface (namespace WupiEngine, and the namespaces
' WupiNet, WUPI and WUP that the main program's files import). WupiEngine.Wupi.QueryInfo tells
' which firm code and product code the running program uses; here that is the first entry, not
' expired, of the containers that the environment variable CODEMETER_CONTAINERS names (local
' containers before those on LAN servers), and 0 when there is none.
Option Strict On

Imports System.Linq

Namespace WupiEngine

    Public Enum QueryInfoOption As Integer
        UsedFirmCodeOption = 1
        UsedProductCodeOption = 2
    End Enum

    Public NotInheritable Class Wupi

        Private Sub New()
        End Sub

        ''' <summary>The firm or product code of the licence in use; 0 when none can be had.</summary>
        Public Shared Function QueryInfo(licenseHandle As UInteger, infoOption As QueryInfoOption) As UInteger
            Dim snap As CodeMeter.ContainerSnapshot = CodeMeter.ContainerStore.Load()
            Dim nowUtc As DateTime = DateTime.UtcNow
            Dim entry As CodeMeter.StoredEntry = snap.Containers.
                OrderBy(Function(c) If(c.IsLocal, 0, 1)).
                SelectMany(Function(c) c.Entries).
                FirstOrDefault(Function(e) e.ProductCode <> 0 AndAlso Not e.IsExpired(nowUtc))
            If entry Is Nothing Then Return 0UI
            Select Case infoOption
                Case QueryInfoOption.UsedFirmCodeOption : Return entry.FirmCode
                Case QueryInfoOption.UsedProductCodeOption : Return entry.ProductCode
                Case Else : Return 0UI
            End Select
        End Function

    End Class

End Namespace

' The main program's files import these namespaces without naming anything in them; each holds
' one marker type so that the imports resolve.
Namespace WupiNet
    Public NotInheritable Class WupiNetNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace WUPI
    Public NotInheritable Class WupiNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace WUP
    Public NotInheritable Class WupNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace
