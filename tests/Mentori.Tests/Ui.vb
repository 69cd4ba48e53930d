Imports System.Reflection

''' <summary>
''' Runs a window's actions as a user would, answering the dialogs that open: each message box
''' gets a reply, and each other modal window is handed to a check and then closed.
''' </summary>
Friend Module Ui
    ''' <summary>Runs action; returns the texts of the message boxes it showed, in order.</summary>
    Friend Function Answered(ByVal action As Action, Optional ByVal reply As DialogResult = DialogResult.OK,
                             Optional ByVal onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New List(Of Form)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
                Dim boxes As List(Of Form) = open.Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                For Each f As Form In boxes
                    If Not handled.Contains(f) Then
                        handled.Add(f)
                        seen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    End If
                    f.DialogResult = reply
                Next
                If boxes.Count > 0 Then Return
                For Each f As Form In open
                    If f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                        handled.Add(f)
                        If onDialog IsNot Nothing Then onDialog(f)
                        f.Close()
                    End If
                Next
            End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Clicks a button with its dialogs answered; returns the message boxes' texts.</summary>
    Friend Function Click(ByVal b As Button, Optional ByVal reply As DialogResult = DialogResult.OK,
                          Optional ByVal onDialog As Action(Of Form) = Nothing) As List(Of String)
        Return Answered(Sub() b.PerformClick(), reply, onDialog)
    End Function

    ''' <summary>The control called name anywhere on f.</summary>
    Friend Function Field(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>A new empty folder for the written programs.</summary>
    Friend Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "mentori-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
