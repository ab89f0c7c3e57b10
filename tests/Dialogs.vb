Imports System.Reflection

' The programs report through MsgBox; a test reads and closes every message box that an action
' shows, so that it neither waits for a click nor misses what the program said.
Friend Module Dialogs

    Function Messages_Shown(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        texts.Add(CStr(text.GetValue(f)))
                        f.Close()
                    End If
                Next
            End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Stop()
        End Try
        Return texts
    End Function

End Module
