Imports System.IO

''' <summary>
''' Log shared by the data layer and the server: every entry goes, with its date and time, to
''' XPA.log beside the running program.
''' </summary>
Public Module LogManager

    Private ReadOnly bloqueig As New Object

    Public Sub escriuLog(ByVal text As String)
        ' The service answers calls on several threads at once, so writes take turns.
        SyncLock bloqueig
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XPA.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & text & Environment.NewLine)
        End SyncLock
    End Sub

    Public Sub escriuLogException(ByVal ex As Exception)
        escriuLog("Excepció: " & ex.Message & Environment.NewLine & ex.StackTrace)
    End Sub

End Module
