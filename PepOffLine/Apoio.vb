''' <summary>
''' Shared helpers for a Windows Forms MDI application: showing a child form under a parent,
''' resetting or re-enabling the controls inside a container, and finding the 32-bit program files
''' folder. The two control methods call themselves on nested containers, so passing a form also
''' reaches controls inside its panels and group boxes.
''' </summary>
Public Class Apoio

    ''' <summary>
    ''' When Unique is set, the form is shown only if no open MDI child has the same Name. Matching
    ''' is by Name, not by instance, so a new instance of an already open form stays hidden.
    ''' </summary>
    Public Shared Sub FormOpen(ByVal Unique As Boolean, ByVal FormName As Form, ByVal ParentForm As Form, ByVal WindowState As FormWindowState)
        Dim Verifica As Boolean = False
        If Unique Then
            For i As Integer = 0 To ParentForm.MdiChildren.Length - 1
                If ParentForm.MdiChildren(i).Name = FormName.Name Then
                    Verifica = True
                End If
            Next
        End If

        If Not Verifica Then
            FormName.MdiParent = ParentForm
            FormName.WindowState = WindowState
            FormName.Show()
        End If
    End Sub

    ''' <summary>
    ''' Only controls that match none of the listed types are searched for children. A SelectedIndex
    ''' of -1 leaves a combo box with nothing selected.
    ''' </summary>
    Public Shared Sub CleanFields(ByVal ParentControl As Control)

        For Each objeto As Control In ParentControl.Controls
            If TypeOf objeto Is TextBox Then
                DirectCast(objeto, TextBox).Text = String.Empty
            ElseIf TypeOf objeto Is CheckBox Then
                DirectCast(objeto, CheckBox).Checked = False
            ElseIf TypeOf objeto Is ComboBox Then
                DirectCast(objeto, ComboBox).SelectedIndex = -1
            ElseIf TypeOf objeto Is CheckedListBox Then
                For i As Integer = 0 To DirectCast(objeto, CheckedListBox).Items.Count - 1
                    DirectCast(objeto, CheckedListBox).SetItemChecked(i, False)
                Next
            ElseIf TypeOf objeto Is DataGrid Then
                DirectCast(objeto, DataGrid).DataSource = Nothing
            ElseIf TypeOf objeto Is MaskedTextBox Then
                DirectCast(objeto, MaskedTextBox).Text = String.Empty
            ElseIf objeto.Controls.Count > 0 Then
                CleanFields(objeto)
            End If
        Next
    End Sub

    Public Shared Sub HabilitaObjeto(ByVal ParentControl As Control)
        For Each objeto As Control In ParentControl.Controls
            ' A disabled control is enabled, and its children are visited too.
            If Not objeto.Enabled Then
                objeto.Enabled = True
            End If
            If objeto.Controls.Count > 0 Then
                HabilitaObjeto(objeto)
            End If
        Next
    End Sub

    Public Shared Function ProgramFilesx86() As String
        ' A 64-bit process (pointer size 8) gets ProgramFiles(x86), and so does a 32-bit process
        ' on a 64-bit system, where PROCESSOR_ARCHITEW6432 is set. Otherwise ProgramFiles is
        ' already the 32-bit folder.
        If 8 = IntPtr.Size OrElse (Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432"))) Then
            Return Environment.GetEnvironmentVariable("ProgramFiles(x86)")
        End If

        Return Environment.GetEnvironmentVariable("ProgramFiles")
    End Function
End Class
