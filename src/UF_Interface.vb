''' <summary>
''' The framework's window half: the borderless form's own title bar and the panels shown beside
''' the navigation column.
''' </summary>
Module UF_Interface

    Public Height_Of_Bar_And_Pics As Integer = 30

    ''' <summary>
    ''' Gives the form a title bar (title, minimize and close; a drag on it moves the form) and sizes
    ''' it to hold the navigation column beside referencePanel. Close calls onClose, then closes.
    ''' </summary>
    Public Sub UF_apply_default_interface(form As Form, style As Integer, title As String, showTitle As Boolean, showMinimizeButton As Boolean, showCloseButton As Boolean, onClose As Action, referencePanel As Panel, navigationWidth As Integer)
        form.ClientSize = New Size(navigationWidth + referencePanel.Width + 1, Height_Of_Bar_And_Pics + referencePanel.Height + 1)
        Dim bar As New Panel With {.Name = "UF_bar", .Dock = DockStyle.Top, .Height = Height_Of_Bar_And_Pics, .BackColor = UFramework_Variable_ColorSpecial_1}
        Dim titleLabel As New Label With {.Name = "UF_title", .Text = title, .AutoSize = True, .Location = New Point(8, 8), .Visible = showTitle}
        AddHandler form.TextChanged, Sub() titleLabel.Text = form.Text
        Dim minimizeButton As New Label With {.Name = "UF_minimize", .Text = "_", .Visible = showMinimizeButton}
        AddHandler minimizeButton.Click, Sub() form.WindowState = FormWindowState.Minimized
        Dim closeButton As New Label With {.Name = "UF_close", .Text = "X", .Visible = showCloseButton}
        AddHandler closeButton.Click, Sub()
                                          onClose()
                                          form.Close()
                                      End Sub
        For Each button As Label In {minimizeButton, closeButton}
            button.Size = New Size(Height_Of_Bar_And_Pics, Height_Of_Bar_And_Pics)
            button.Location = New Point(form.ClientSize.Width - Height_Of_Bar_And_Pics * (If(button Is closeButton, 1, 2)), 0)
            button.TextAlign = ContentAlignment.MiddleCenter
            button.Cursor = Cursors.Hand
        Next
        Dim grab As Point
        For Each handle As Control In {bar, titleLabel}
            AddHandler handle.MouseDown, Sub(sender As Object, e As MouseEventArgs) grab = e.Location
            AddHandler handle.MouseMove, Sub(sender As Object, e As MouseEventArgs)
                                             If e.Button = MouseButtons.Left Then form.Location = New Point(form.Left + e.X - grab.X, form.Top + e.Y - grab.Y)
                                         End Sub
        Next
        bar.Controls.AddRange({titleLabel, minimizeButton, closeButton})
        form.Controls.Add(bar)
    End Sub

    ''' <summary>Shows the panel beside the navigation column (x = left), under the bar, in front.</summary>
    Public Sub panelZShow(panel As Panel, form As Form, left As Integer)
        panel.Location = New Point(left, Height_Of_Bar_And_Pics)
        panel.Visible = True
        panel.BringToFront()
    End Sub

    Public Sub panelZHide(panel As Panel, form As Form)
        panel.Visible = False
    End Sub
End Module
