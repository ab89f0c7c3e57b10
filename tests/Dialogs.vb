Imports System.Reflection

' The programs report through MsgBox and ask through modal forms. A test runs an action while a
' timer reads and closes every message box it shows and hands each other modal form to the
' test's answer (or closes it), so that nothing waits for a click; the texts of the message
' boxes and the names of the forms come back in the order they were shown.
Friend Module Dialogs

    Function Dialogs_Shown(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim shown As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                ' A form shown again after it was closed (a default instance) is answered again.
                handled.RemoveWhere(Function(f) Not f.Visible)
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If handled.Contains(f) OrElse Not f.Modal Then Continue For
                    handled.Add(f)
                    Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        shown.Add(CStr(text.GetValue(f)))
                        ' A question is answered Yes; anything else is closed.
                        If Find_Control(f, "Yes") Is Nothing Then f.Close() Else CType(Find_Control(f, "Yes"), Button).PerformClick()
                    Else
                        shown.Add(f.Name)
                        Dim form As Form = f
                        f.BeginInvoke(Sub()
                                          If answer Is Nothing Then form.Close() Else answer(form)
                                      End Sub)
                    End If
                Next
            End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Stop()
        End Try
        Return shown
    End Function

    ' The control of a form with this text, searched through its containers.
    Function Find_Control(ByVal parent As Control, ByVal strText As String) As Control
        For Each c As Control In parent.Controls
            If c.Text = strText Then Return c
            Dim inner As Control = Find_Control(c, strText)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module
