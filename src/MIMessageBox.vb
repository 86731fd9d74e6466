' Builds and shows a custom modal message box. Each Show overload creates a new MessageBoxform,
' resets the shared settings, measures the message to size the label, and stores the caption,
' button set, icon, default button and optional check box, then calls ShowForm. ShowForm lays the
' dialog out in a fixed order: icon area, message label, check box, buttons, then the form size.
' Each step reads positions and sizes set by the one before it. All state lives in Shared fields,
' so each Show call replaces the previous form and settings. After ShowDialog returns, the form's
' FormResult is read and the form is disposed.
Imports System.Drawing
Imports System.Windows.Forms

Public Class MIMessageBox

    ''' <summary>
    ''' Margin in pixels for the outer border and the icon-to-label gap, and the extra space above
    ''' the buttons when a check box has height.
    ''' </summary>
    Private Const Offset As Integer = 12
    ''' <summary>
    ''' Form being configured; every Show call replaces it, so CheckBoxChecked reflects the last
    ''' dialog created.
    ''' </summary>
    Private Shared m_MessageBoxForm As MessageBoxform
    ''' <summary>
    ''' Area reserved for the icon: always at (Offset, Offset), 32x32 when an icon is chosen and 0x0
    ''' otherwise; the label, check box and form width read its edges.
    ''' </summary>
    Private Shared m_IconSize As New Rectangle
    Private Shared m_Button As MIMessageBoxButtons
    ''' <summary>
    ''' 1-based position of the default button among the buttons of the chosen set; PlaceButtons
    ''' lowers it to the number of buttons in that set.
    ''' </summary>
    Public Shared pDefaultButton As MessageBoxDefaultButtonEx
    Private Shared m_Icon As MIMessageBoxIcon
    ''' <summary>
    ''' Only the overload taking an owner flag and logo form sets this pair; SetDefaultValues clears
    ''' both on every call, so they never carry over into a later dialog.
    ''' </summary>
    Public Shared bHaveOwner As Boolean
    Public Shared pLogoForm As Object

    ''' <summary>
    ''' Values follow on implicitly: Abort 0 through Cancel 4, then Yes 6, No 7, YestoAll 8, NotoAll
    ''' 9, Registration 10, so 5 is unused. Inside this class the name hides the Windows Forms
    ''' DialogResult.
    ''' </summary>
    Public Enum DialogResult As Byte
        Abort
        Retry
        Ignore
        OK
        Cancel
        Yes = 6
        No
        YestoAll
        NotoAll
        Registration
    End Enum
    Public Enum MIMessageBoxButtons As Byte
        AbortRetryIgnore
        OK
        OKCancel
        RetryCancel
        YesNo
        YesNoCancel
        YesYestoAllNoNotoAll
        RegCancel
    End Enum
    ''' <summary>
    ''' Reads the check box of the most recently created form, so it is read after Show returns;
    ''' before any Show call the form field is Nothing.
    ''' </summary>
    Public Shared ReadOnly Property CheckBoxChecked() As Boolean
        Get
            Return m_MessageBoxForm.chbMessage.Checked
        End Get
    End Property
    Public Enum MIMessageBoxIcon As Byte
        None
        [Error]
        Exclamation
        Delete
        Information
        Question
        [Stop]
        Warning
        Printer
        Disk
    End Enum
    ''' <summary>
    ''' Starts at 1 so each value matches the position tags "1" to "4" that PlaceButtons gives the
    ''' buttons.
    ''' </summary>
    Public Enum MessageBoxDefaultButtonEx As Byte
        Button1 = 1
        Button2
        Button3
        Button4
    End Enum

#Region "Show"

#Region "1"
    ''' <summary>
    ''' Every overload keeps this order: a new form, then SetDefaultValues, then SetLabelSize before
    ''' anything else is stored. SetDefaultValues zeroes the label size that SetLabelSize grows
    ''' from. Settings an overload omits keep the defaults: an OK button, no icon, Button1 and a
    ''' blank caption.
    ''' </summary>
    Public Shared Function Show(ByVal msg As String) As DialogResult
        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        Show = ShowForm()
    End Function
#End Region

#Region "2"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String) As DialogResult
        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        Show = ShowForm()
    End Function
#End Region

#Region "3"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String, _
                                ByVal button As MIMessageBoxButtons) As DialogResult
        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        m_Button = button
        Show = ShowForm()
    End Function
#End Region

#Region "4"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String, _
                                ByVal button As MIMessageBoxButtons, _
                                ByVal icon As MIMessageBoxIcon) As DialogResult
        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        m_Button = button
        m_Icon = icon
        Show = ShowForm()
    End Function
#End Region

#Region "4 I"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String, _
                                ByVal button As MIMessageBoxButtons, _
                                ByVal icon As MIMessageBoxIcon, _
                                ByVal HaveOwner As Boolean, _
                                ByVal LogoForm As Object) As DialogResult

        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()

        ' Stored after SetDefaultValues, which would otherwise reset them to False and Nothing.
        bHaveOwner = HaveOwner
        pLogoForm = LogoForm

        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        m_Button = button
        m_Icon = icon
        Show = ShowForm()
    End Function
#End Region

#Region "5"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String, _
                                ByVal button As MIMessageBoxButtons, _
                                ByVal icon As MIMessageBoxIcon, _
                                ByVal defaultbutton As MessageBoxDefaultButtonEx) As DialogResult
        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        m_Button = button
        m_Icon = icon
        pDefaultButton = defaultbutton
        Show = ShowForm()
    End Function
#End Region

#Region "6"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String, _
                                ByVal button As MIMessageBoxButtons, _
                                ByVal icon As MIMessageBoxIcon, _
                                ByVal CheckBoxText As String, _
                                ByVal CheckBoxValue As Boolean) As DialogResult
        ' The check box text and state are set without SetCheckBoxSize, so the check box keeps its
        ' current size.
        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        m_Button = button
        m_Icon = icon
        m_MessageBoxForm.chbMessage.Text = CheckBoxText
        m_MessageBoxForm.chbMessage.Checked = CheckBoxValue
        Show = ShowForm()
    End Function
#End Region

#Region "7"
    Public Shared Function Show(ByVal msg As String, _
                                ByVal Caption As String, _
                                ByVal button As MIMessageBoxButtons, _
                                ByVal icon As MIMessageBoxIcon, _
                                ByVal defaultbutton As MessageBoxDefaultButtonEx, _
                                ByVal CheckBoxText As String, _
                                ByVal CheckBoxValue As Boolean) As DialogResult

        m_MessageBoxForm = New MessageBoxform
        SetDefaultValues()
        SetLabelSize(m_MessageBoxForm.lblMessage, msg)
        m_MessageBoxForm.lblMessage.Text = msg
        m_MessageBoxForm.Text = Caption
        m_Button = button
        m_Icon = icon
        pDefaultButton = defaultbutton
        ' Sized before the text is assigned; the width comes from measuring CheckBoxText and is
        ' capped and padded inside SetCheckBoxSize.
        SetCheckBoxSize(m_MessageBoxForm.chbMessage, CheckBoxText)
        m_MessageBoxForm.chbMessage.Text = CheckBoxText
        m_MessageBoxForm.chbMessage.Checked = CheckBoxValue
        Show = ShowForm()
    End Function
#End Region

#End Region

#Region "SetDefaultValues"
    ''' <summary>
    ''' Resets the shared settings and the new form to a known baseline. It must run right after the
    ''' form is created and before the caller's values are stored, or it would overwrite them.
    ''' </summary>
    Private Shared Sub SetDefaultValues()

        ' The control box stays hidden unless PlaceButtons turns it on for OK, OKCancel or
        ' YesNoCancel.
        m_MessageBoxForm.ControlBox = False

        m_Button = MIMessageBoxButtons.OK
        pDefaultButton = MessageBoxDefaultButtonEx.Button1
        m_Icon = MIMessageBoxIcon.None
        ' A single space rather than "", so ShowForm's product-name fallback only applies when a
        ' caller passes an empty caption.
        m_MessageBoxForm.Text = " "
        m_MessageBoxForm.lblMessage.Text = ""
        m_MessageBoxForm.chbMessage.Text = ""
        m_MessageBoxForm.chbMessage.Checked = False
        ' A zero size lets SetLabelSize grow the width from nothing.
        m_MessageBoxForm.lblMessage.Width = 0
        m_MessageBoxForm.lblMessage.Height = 0

        bHaveOwner = False
        pLogoForm = Nothing

        ' Every control starts hidden with an empty Tag; buttons become visible only when
        ' PlaceButtons gives them a position tag.
        Dim ctrl As Control
        For Each ctrl In m_MessageBoxForm.Controls
            ctrl.Visible = False
            ctrl.Tag = ""
        Next
    End Sub
#End Region

#Region "ShowForm"
    ''' <summary>
    ''' The label uses the icon area, the check box goes under the icon or label, the buttons go
    ''' under the check box, and ResizeForm sizes the form from all of these.
    ''' </summary>
    Private Shared Function ShowForm() As DialogResult

        If m_MessageBoxForm.Text = "" Then m_MessageBoxForm.Text = Application.ProductName

        PlaceIcon()
        PlaceMessageLabel()
        PlaceCheckbox()
        PlaceButtons()
        ResizeForm()

        m_MessageBoxForm.ShowDialog()
        ' FormResult is read before Dispose releases the form.
        Dim res As DialogResult = m_MessageBoxForm.FormResult
        m_MessageBoxForm.Dispose()
        Return res

    End Function
#End Region

#Region "PlaceIcon"
    Private Shared Sub PlaceIcon()

        ' The icon choice reaches the form through its Tag; this method only computes the reserved
        ' area.
        m_MessageBoxForm.Tag = m_Icon
        m_IconSize.X = Offset
        m_IconSize.Y = Offset
        m_IconSize.Width = 0
        m_IconSize.Height = 0

        If m_Icon <> MIMessageBoxIcon.None Then
            m_IconSize.Width = 32
            m_IconSize.Height = 32
        End If

    End Sub
#End Region

#Region "PlaceMessageLabel"
    ''' <summary>
    ''' With an icon, the label's left is 12 + 32 + 12 = 56; without one it is 12.
    ''' </summary>
    Private Shared Sub PlaceMessageLabel()

        m_MessageBoxForm.lblMessage.Visible = True
        Dim left As Integer
        Dim top As Integer
        left = Offset
        top = Offset
        If m_IconSize.Width > 0 Then
            left = m_IconSize.Left + m_IconSize.Width + Offset
            If m_IconSize.Height > m_MessageBoxForm.lblMessage.Height Then
                ' Centres a short label on the icon. A 13-pixel label gives 12 + CInt(19 / 2) = 12
                ' + 10 = 22, because CInt rounds 9.5 to the even 10; taller labels keep top 12.
                top = top + CInt((m_IconSize.Height - m_MessageBoxForm.lblMessage.Height) / 2)
            End If
        End If
        m_MessageBoxForm.lblMessage.Left = left
        m_MessageBoxForm.lblMessage.Top = top

    End Sub
#End Region

#Region "SetLabelSize"
    ''' <summary>
    ''' Measures the text with GDI+ to size the label. The width becomes the widest line, kept near
    ''' 500 pixels by word wrapping. The height is one character height minus one pixel, times the
    ''' line count. The width only grows from its current value.
    ''' </summary>
    Private Shared Sub SetLabelSize(ByVal xLabel As Label, ByVal Text As String)

        Dim LabelGraph As Graphics = Nothing
        Dim MessageSize As SizeF
        Dim i As Integer
        Dim temps As String
        Dim beginstring As Integer
        Dim Count As Integer
        Dim linecount As Integer
        ' A segment ends at each carriage return or at the last character; both branches take the
        ' characters from beginstring through i inclusive.
        For i = 0 To Text.Length - 1
            If Text(i) = Chr(13) Or i = Text.Length - 1 Then
                If Text(i) = Chr(13) Then
                    temps = Text.Substring(beginstring, i + 1 - beginstring)
                Else
                    temps = Text.Substring(beginstring, i - beginstring + 1)
                End If
                ' The next segment starts at the CR itself. For "ab" CR LF "cd" this measures
                ' "ab"+CR, then CR+LF+"cd", which counts as two lines.
                beginstring = i

                ' The Graphics is created on the first segment, so empty text never creates one.
                If LabelGraph Is Nothing Then LabelGraph = xLabel.CreateGraphics()
                MessageSize = LabelGraph.MeasureString(temps, xLabel.Font)
                linecount = 1
                ' Lines over 500 pixels wide are wrapped at spaces. Words are added to s until its
                ' measured width passes 500; then s restarts with the word that overflowed and the
                ' line count rises.
                If MessageSize.Width > 500 Then
                    Dim words() As String
                    words = temps.Split(" "c)
                    Dim s As String = ""
                    Dim j As Integer
                    For j = 0 To words.Length - 1
                        s = s & words(j) & " "

                        Dim tempcount As Integer = 0
                        MessageSize = LabelGraph.MeasureString(s, xLabel.Font)

                        ' Only runs that fit widen the label. A single word wider than 500 still
                        ' starts a new line, but it leaves tempcount at 0.
                        If MessageSize.Width <= 500 Then
                            tempcount = CInt(Math.Ceiling(MessageSize.Width))
                        Else
                            s = words(j) & " "
                            linecount += 1
                        End If

                        If tempcount > xLabel.Width Then
                            xLabel.Width = tempcount
                        End If
                    Next
                Else
                    If CInt(Math.Ceiling(MessageSize.Width)) > xLabel.Width Then
                        xLabel.Width = CInt(Math.Ceiling(MessageSize.Width))
                    End If
                End If
                Count = Count + linecount
            End If
        Next

        ' Empty text gives Count 0, so the label keeps zero height and there is no Graphics to
        ' dispose.
        If Count < 1 Then Exit Sub

        ' With a first character measuring 15 high and two lines, the height is (15 - 1) * 2 = 28.
        xLabel.Height = (CInt(LabelGraph.MeasureString(CStr(Text(0)), xLabel.Font).Height) - 1) * Count
        LabelGraph.Dispose()

    End Sub
#End Region

#Region "SetCheckBoxSize"
    ''' <summary>
    ''' Adds 1 to the truncated text width, caps it at 500, then adds 19; text measuring 120.6 wide
    ''' gives 121 + 1 = 122, then 141.
    ''' </summary>
    Private Shared Sub SetCheckBoxSize(ByVal xCheckBox As CheckBox, ByVal Text As String)

        xCheckBox.Width = 0
        xCheckBox.Height = 0
        Dim CheckBoxGraph As Graphics = xCheckBox.CreateGraphics()
        Dim MessageSize As SizeF = CheckBoxGraph.MeasureString(Text, xCheckBox.Font)
        CheckBoxGraph.Dispose()
        xCheckBox.Width = CInt(MessageSize.Width) + 1
        xCheckBox.Height = CInt(MessageSize.Height)

        If MessageSize.Width > 500 Then
            xCheckBox.Width = 500
        End If

        xCheckBox.Width += 19

    End Sub
#End Region

#Region "PlaceCheckbox"
    Private Shared Sub PlaceCheckbox()

        m_MessageBoxForm.chbMessage.Left = Offset

        ' Empty text leaves the check box hidden and zero-sized, so it adds no height and cannot
        ' widen the form.
        If m_MessageBoxForm.chbMessage.Text <> "" Then
            m_MessageBoxForm.chbMessage.Visible = True
        Else
            m_MessageBoxForm.chbMessage.Width = 0
            m_MessageBoxForm.chbMessage.Height = 0
        End If
        ' Placed 6 below the icon area (12 + 32 + 6 = 50 with an icon, 18 without), or 6 below the
        ' label when the label is taller than the icon area.
        m_MessageBoxForm.chbMessage.Top = m_IconSize.Height + m_IconSize.Top + 6

        If m_MessageBoxForm.lblMessage.Height > m_IconSize.Height Then
            m_MessageBoxForm.chbMessage.Top = m_MessageBoxForm.lblMessage.Height + m_MessageBoxForm.lblMessage.Top + 6
        End If

    End Sub
#End Region

#Region "PlaceButtons"
    ''' <summary>
    ''' The tags mark which buttons belong to the chosen set and give each its left-to-right
    ''' position; ResizeForm turns them into Left coordinates.
    ''' </summary>
    Private Shared Sub PlaceButtons()

        Select Case m_Button
            Case MIMessageBoxButtons.AbortRetryIgnore
                m_MessageBoxForm.btnAbort.Tag = "1"
                m_MessageBoxForm.btnRetry.Tag = "2"
                m_MessageBoxForm.btnIgnore.Tag = "3"

                ' Clamps the default so it never points past the last button, e.g. Button4 with
                ' AbortRetryIgnore becomes Button3.
                If pDefaultButton > 3 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button3
                End If
            Case MIMessageBoxButtons.OKCancel
                m_MessageBoxForm.btnOK.Tag = "1"
                m_MessageBoxForm.btnCancel.Tag = "2"

                If pDefaultButton > 2 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button2
                End If
                m_MessageBoxForm.ControlBox = True
            Case MIMessageBoxButtons.OK
                m_MessageBoxForm.btnOK.Tag = "1"
                If pDefaultButton > 1 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button1
                End If
                m_MessageBoxForm.ControlBox = True
            Case MIMessageBoxButtons.RetryCancel
                m_MessageBoxForm.btnRetry.Tag = "1"
                m_MessageBoxForm.btnCancel.Tag = "2"

                If pDefaultButton > 2 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button2
                End If
            Case MIMessageBoxButtons.YesNo
                m_MessageBoxForm.btnYes.Tag = "1"
                m_MessageBoxForm.btnNo.Tag = "2"

                If pDefaultButton > 2 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button2
                End If
            Case MIMessageBoxButtons.YesNoCancel
                m_MessageBoxForm.btnYes.Tag = "1"
                m_MessageBoxForm.btnNo.Tag = "2"
                m_MessageBoxForm.btnCancel.Tag = "3"
                ' Keeps the tab order as Yes, No, Cancel.
                m_MessageBoxForm.btnCancel.TabIndex = m_MessageBoxForm.btnNo.TabIndex + 1

                If pDefaultButton > 3 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button3
                End If
                m_MessageBoxForm.ControlBox = True
            ' The positions interleave: Yes 1, YestoAll 2, No 3, NotoAll 4.
            Case MIMessageBoxButtons.YesYestoAllNoNotoAll
                m_MessageBoxForm.btnYes.Tag = "1"
                m_MessageBoxForm.btnNo.Tag = "3"
                m_MessageBoxForm.btnYestoAll.Tag = "2"
                m_MessageBoxForm.btnNotoAll.Tag = "4"

                If pDefaultButton > 4 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button4
                End If
            Case MIMessageBoxButtons.RegCancel
                m_MessageBoxForm.btnRegistration.Tag = "1"
                m_MessageBoxForm.btnCancel.Tag = "2"
                If pDefaultButton > 2 Then
                    pDefaultButton = MessageBoxDefaultButtonEx.Button2
                End If
        End Select

        Dim ctrl As Control
        Dim buttonTop As Integer = m_MessageBoxForm.chbMessage.Top + m_MessageBoxForm.chbMessage.Height
        ' With a visible check box the buttons sit 12 below its bottom; with a zero-height one
        ' they start at its top.
        If m_MessageBoxForm.chbMessage.Height > 0 Then buttonTop = buttonTop + Offset
        For Each ctrl In m_MessageBoxForm.Controls
            If TypeOf ctrl Is System.Windows.Forms.Button Then
                If Not ctrl.Tag Is "" Then ctrl.Visible = True
                ' Every button gets this Top, tagged or not, so ResizeForm can read btnOK.Top even
                ' when OK is hidden.
                ctrl.Top = buttonTop
            End If
        Next

    End Sub
#End Region

#Region "ResizeForm"
    ''' <summary>
    ''' Sizes the form from the placed controls, then centres the tagged buttons and the check box.
    ''' The height adds 20 + 18 around the button row, so a 23-high button at top 62 gives 123.
    ''' </summary>
    Private Shared Sub ResizeForm()

        '1. Височина на формата
        m_MessageBoxForm.Height = 20 + m_MessageBoxForm.btnOK.Height + m_MessageBoxForm.btnOK.Top + 18

        '2. Широчина, според Label-a
        Dim FormWidth As Integer
        FormWidth = m_MessageBoxForm.lblMessage.Width

        '3. Широчина, според иконката
        If m_IconSize.Width > 0 Then
            ' The icon adds its 32 width plus the 12 gap, matching the label's shift to the right.
            FormWidth = FormWidth + (m_IconSize.Width + Offset)
        End If

        '4. Широчина, според Checkbox-а
        If FormWidth < m_MessageBoxForm.chbMessage.Width Then
            FormWidth = m_MessageBoxForm.chbMessage.Width
        End If

        Dim ctrl As Control
        Dim ButtonWidth As Integer = 0

        '5. Широчина, според бутоните
        For Each ctrl In m_MessageBoxForm.Controls
            If TypeOf ctrl Is System.Windows.Forms.Button Then
                If Not ctrl.Tag Is "" Then
                    ' Each tagged button adds its width plus a 6-pixel gap, and the trailing gap
                    ' is removed after the loop; two 75-wide buttons give 156.
                    ButtonWidth += ctrl.Width + 6
                End If
            End If
        Next
        ButtonWidth -= 6

        ' The form takes the wider of the button row and the content; 24 more are added
        ' afterwards.
        If ButtonWidth > FormWidth Then
            m_MessageBoxForm.Width = ButtonWidth
        Else
            m_MessageBoxForm.Width = FormWidth
        End If

        '6. Прилагане на широчината *НА
        '   формата* и Left-a на бутоните
        m_MessageBoxForm.Width += 24
        For Each ctrl In m_MessageBoxForm.Controls
            If TypeOf ctrl Is System.Windows.Forms.Button Then
                If Not ctrl.Tag Is "" Then
                    ' Centres the row and places each button from its tag, stepping by its own
                    ' width plus 6. A 324-wide form and a 156-wide row put tag 1 at 84 - 1 = 83
                    ' and tag 2 at 84 + 81 - 1 = 164.
                    ctrl.Left = CInt((m_MessageBoxForm.Width - ButtonWidth) / 2) + (CInt(ctrl.Tag) - 1) * (6 + ctrl.Width) - 1
                End If
            End If
        Next
        ' Centres the check box the same way, replacing the Left of 12 set in PlaceCheckbox.
        m_MessageBoxForm.chbMessage.Left = CInt((m_MessageBoxForm.Width - m_MessageBoxForm.chbMessage.Width) / 2)

    End Sub


#End Region

End Class
