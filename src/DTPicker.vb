''' <summary>
''' The date pickers of the form, reached by window handle: each is a DateTimePicker inside one of the
''' form's panels.
''' </summary>
Module DTPicker

    ''' <summary>
    ''' Creates a date picker of the given size inside the panel of the form whose Text is PanelText, and
    ''' returns its window handle; IntPtr.Zero when there is no such form or panel.
    ''' </summary>
    Public Function Load_DTPicker(ByVal Form_hWnd As IntPtr, ByVal PanelText As String, _
                                  ByVal Width As Integer, ByVal Height As Integer) As IntPtr
        Dim Owner As Control = Control.FromHandle(Form_hWnd)
        If Owner Is Nothing Then Return IntPtr.Zero
        For Each Child As Control In Owner.Controls
            If TypeOf Child Is Panel AndAlso Child.Text = PanelText Then
                ' Format is set before the handle exists: setting it later makes a new handle.
                Dim Picker As New DateTimePicker
                Picker.Format = DateTimePickerFormat.Custom
                Picker.Size = New System.Drawing.Size(Width, Height)
                Child.Controls.Add(Picker)
                Return Picker.Handle
            End If
        Next
        Return IntPtr.Zero
    End Function

    Public Sub SetDTP_Format(ByVal hWnd As IntPtr, ByVal Format As String)
        CType(Control.FromHandle(hWnd), DateTimePicker).CustomFormat = Format
    End Sub

    Public Sub DTPicker_SetDate(ByVal hWnd As IntPtr, ByVal Value As Date)
        CType(Control.FromHandle(hWnd), DateTimePicker).Value = Value
    End Sub

    Public Function getDTP_Time(ByVal hWnd As IntPtr) As Date
        Return CType(Control.FromHandle(hWnd), DateTimePicker).Value
    End Function

End Module
