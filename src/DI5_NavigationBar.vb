' Provides a wizard-style navigation bar with Cancel, Back, a "Goto" list of forms, Next and
' Finish. All four button clicks go through one handler that picks a Protected method by the
' sender's control name, and each of those methods raises the matching public event. Choosing an
' entry in the list raises DINav_FormSelection_Changed with that entry's ItemData. Button captions
' either replace the button text or become tooltips, depending on the tooltip flag. Any change to
' widths or texts goes through AlignControls, which lays the controls out left to right and sizes
' and anchors the panel for left-to-right or right-to-left use.
Partial Public Class DI5_NavigationBar

    Public Delegate Sub DINavBar_EventHandler()
    Public Delegate Sub DINavBar_EventHandlerArg(ByVal sFormName As String)

    Public Event DINav_Next_Clicked As DINavBar_EventHandler
    Public Event DINav_Previous_Clicked As DINavBar_EventHandler
    Public Event DINav_Cancel_Clicked As DINavBar_EventHandler
    Public Event DINav_Finish_Clicked As DINavBar_EventHandler
    Public Event DINav_FormSelection_Changed As DINavBar_EventHandlerArg
    ''' <summary>
    ''' Gap in pixels that AlignControls leaves between neighbouring controls.
    ''' </summary>
    Const SPACE_BETWEEN_CONTROLS As Integer = 6

    Private mbRTL As Boolean = False
    Private msCancelText As String = "Cancel"
    Private msBackText As String = "Back"
    Private msGotoText As String = "Goto"
    Private msNextText As String = "Next"
    Private msFinishText As String = "Finish"
    Private mbShowToolTip As Boolean = True
    Private miButtonWidthMin As Integer = 64
    Public Enum ButtonType
        BUT_CANCEL = 1
        BUT_PREVIOUS = 2
        BUT_NEXT = 3
        BUT_FINISH = 4
    End Enum

    ''' <summary>
    ''' Sets the same defaults as the field initializers, after InitializeComponent has created the
    ''' controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        msCancelText = "Cancel"
        msBackText = "Back"
        msGotoText = "Goto"
        msNextText = "Next"
        msFinishText = "Finish"
        mbShowToolTip = True
        miButtonWidthMin = 64
    End Sub

    Protected Function ShowNextStep()
        RaiseEvent DINav_Next_Clicked()
    End Function

    Protected Function ShowPrevStep()
        RaiseEvent DINav_Previous_Clicked()
    End Function

    Protected Function ShowCancelStep()
        RaiseEvent DINav_Cancel_Clicked()
    End Function

    Protected Function ShowFinishStep()
        RaiseEvent DINav_Finish_Clicked()
    End Function

    ''' <summary>
    ''' Routing depends on the designer names of the buttons, read late-bound through sender.name,
    ''' so renaming a button makes its clicks do nothing.
    ''' </summary>
    Private Sub Navigation_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFinish.Click, cmdCancel.Click, cmdPrevious.Click, cmdNext.Click
        Select Case sender.name
            Case "cmdNext"
                ShowNextStep()
            Case "cmdPrevious"
                ShowPrevStep()
            Case "cmdCancel"
                ShowCancelStep()
            Case "cmdFinish"
                ShowFinishStep()
        End Select
    End Sub

    Private Sub cmbGoto_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGoto.SelectedValueChanged
        Dim sFormName As String
        ' Items.Clear in diprop_SetForms can leave no selected item, and no event is raised in
        ' that case.
        If cmbGoto.SelectedItem Is Nothing Then Exit Sub
        sFormName = CType(cmbGoto.SelectedItem, ValueDescriptionPair).ItemData
        RaiseEvent DINav_FormSelection_Changed(sFormName)
    End Sub

    Private Sub DI5_NavigationBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stored captions are written to the buttons here even in tooltip mode, where
        ' SetControlText sets only the tooltip.
        cmdCancel.Text = msCancelText
        cmdPrevious.Text = msBackText
        cmdNext.Text = msNextText
        cmdFinish.Text = msFinishText
        AlignControls()
    End Sub

    ''' <summary>
    ''' Only stores the flag; it takes effect on the next AlignControls call or diprop_SetForms.
    ''' </summary>
    Public Property diprop_RTL() As Boolean
        Get
            Return mbRTL
        End Get
        Set(ByVal Value As Boolean)
            mbRTL = Value
        End Set
    End Property

    Public Property diprop_SelectedItem() As String
        Get
            ' With no selected item the getter returns Nothing; with an item but index -1 it
            ' returns the text "-1".
            If cmbGoto.SelectedItem Is Nothing Then
            ElseIf cmbGoto.SelectedIndex = -1 Then
                Return CStr(-1)
            Else
                Return CType(cmbGoto.SelectedItem, ValueDescriptionPair).ItemData
            End If
        End Get
        Set(ByVal Value As String)
            Dim ControlItem As ValueDescriptionPair
            Dim tempItemData As String
            ' Matching ignores case and takes the first hit; if nothing matches, the current
            ' selection stays as it is.
            If Value Is Nothing Then Exit Property
            For Each ControlItem In cmbGoto.Items
                tempItemData = CType(ControlItem.ItemData, String)
                If tempItemData.ToLower = Value.ToLower Then
                    cmbGoto.SelectedItem = ControlItem
                    Exit Property
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Expects a two-dimensional array with one row per form: column 1 is converted to text and
    ''' measured, and column 0 is passed as the second ValueDescriptionPair argument. Me.Parent must
    ''' be set, because its Name picks the initial selection.
    ''' </summary>
    Public Property diprop_SetForms() As Array
        Get
        End Get
        Set(ByVal Value As Array)
            Dim iVal As Integer
            Dim iTextWidthMax As Integer
            Dim iTextWidth As Integer
            Dim ComboItem As ValueDescriptionPair
            Dim current_form As String

            If Value Is Nothing Then Exit Property
            current_form = Me.Parent.Name
            cmbGoto.Items.Clear()
            cmbGoto.Sorted = False

            'Add each form/dataset
            For iVal = 0 To UBound(Value, 1)
                cmbGoto.Items.Add(New ValueDescriptionPair(CType(Value(iVal, 1), String), Value(iVal, 0)))
                iTextWidth = GetButtonWidth(CType(Value(iVal, 1), String), False)
                If iTextWidthMax < iTextWidth Then iTextWidthMax = iTextWidth
            Next

            ' GetButtonWidth is called with False, so the minimum width applies. With a 64 minimum
            ' and short names, the list is 84 wide.
            cmbGoto.Width = iTextWidthMax + 20

            ' Runs after the width change so that Next and Finish move to the right of the widened
            ' list.
            AlignControls()

            For Each ComboItem In cmbGoto.Items
                If ComboItem.ItemData = current_form Then
                    ' Setting SelectedItem raises SelectedValueChanged, so subscribers get
                    ' DINav_FormSelection_Changed for the current form.
                    cmbGoto.SelectedItem = ComboItem
                    Exit For
                End If
            Next

            ' Must follow the selection. With 3 items and the current form at index 2, Next is
            ' disabled; with no match (index -1) in an empty list, Count-1 is also -1, so Next is
            ' disabled.
            EnableDisableControls()
            panel_NavigationBar.SuspendLayout()
            panel_NavigationBar.Mirrored = mbRTL
            panel_NavigationBar.BackColor = System.Drawing.Color.Transparent
            panel_NavigationBar.ResumeLayout()
            panel_NavigationBar.Refresh()
            Me.Refresh()
        End Set
    End Property

    Public Property diprop_ShowtoolTip() As Boolean
        Get
            Return mbShowToolTip
        End Get
        Set(ByVal Value As Boolean)
            mbShowToolTip = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only when a width is measured, so existing button widths change only on the next
    ''' measurement.
    ''' </summary>
    Public Property diprop_ButtonWidthMin() As Integer
        Get
            Return miButtonWidthMin
        End Get
        Set(ByVal Value As Integer)
            miButtonWidthMin = Value
        End Set
    End Property

    Public Property diprop_CancelText() As String
        Get
            Return msCancelText
        End Get
        Set(ByVal Value As String)
            msCancelText = Value
            SetControlText(cmdCancel, msCancelText)
        End Set
    End Property

    Public Property diprop_BackText() As String
        Get
            Return msBackText
        End Get
        Set(ByVal Value As String)
            msBackText = Value
            SetControlText(cmdPrevious, Value)
        End Set
    End Property

    Public Property diprop_NextText() As String
        Get
            Return msNextText
        End Get
        Set(ByVal Value As String)
            msNextText = Value
            SetControlText(cmdNext, Value)
        End Set
    End Property

    Public Property diprop_FinishText() As String
        Get
            Return msFinishText
        End Get
        Set(ByVal Value As String)
            msFinishText = Value
            SetControlText(cmdFinish, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored only; nothing in this class shows this text.
    ''' </summary>
    Public Property diprop_GotoText() As String
        Get
            Return msGotoText
        End Get
        Set(ByVal Value As String)
            msGotoText = Value
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property keyed by ButtonType. Values outside 1 to 4 change nothing in the
    ''' setter.
    ''' </summary>
    Default Public Property diprop_EnableButton(ByVal eButtonType As DI5_NavigationBar.ButtonType) As Boolean
        Get
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_CANCEL Then Return cmdCancel.Enabled
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_PREVIOUS Then Return cmdPrevious.Enabled
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_NEXT Then Return cmdNext.Enabled
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_FINISH Then Return cmdFinish.Enabled
        End Get
        Set(ByVal Value As Boolean)
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_CANCEL Then cmdCancel.Enabled = Value
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_PREVIOUS Then cmdPrevious.Enabled = Value
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_NEXT Then cmdNext.Enabled = Value
            If eButtonType = DI5_NavigationBar.ButtonType.BUT_FINISH Then cmdFinish.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Only switches buttons off; turning them back on is left to diprop_EnableButton.
    ''' </summary>
    Private Sub EnableDisableControls()
        Dim iIndex As Integer = cmbGoto.SelectedIndex
        If iIndex = 0 Then
            cmdPrevious.Enabled = False
        End If
        If iIndex = cmbGoto.Items.Count - 1 Then
            cmdNext.Enabled = False
        End If
    End Sub

    Private Sub SetControlText(ByVal oCmdControl As System.Windows.Forms.Button, ByVal sText As String)
        ' In tooltip mode the caption goes only into the tooltip, and the button keeps its text
        ' and width.
        If mbShowToolTip Then
            ToolTip1.SetToolTip(oCmdControl, sText)
            Exit Sub
        End If
        oCmdControl.Text = sText
        ' mbShowToolTip is always False at this point, so the caption is measured and the minimum
        ' width applies.
        oCmdControl.Width = GetButtonWidth(sText, mbShowToolTip)
        AlignControls()
        ToolTip1.SetToolTip(oCmdControl, Nothing)

    End Sub

    Private Sub AlignControls()
        Dim iButtonWidth As Integer
        Dim iBorderOffset As Integer
        iButtonWidth = cmdCancel.Width + cmdPrevious.Width + cmbGoto.Width + cmdNext.Width + cmdFinish.Width

        '/ Add a border constant
        iBorderOffset = 4

        ' Six border allowances of 4 pixels. With four 64-wide buttons and a 120-wide list: 376 +
        ' 24 = 400, so the panel is 410.
        iButtonWidth += 6 * iBorderOffset
        panel_NavigationBar.Width = iButtonWidth + 10
        ' In RTL mode the panel is pinned 10 pixels from the group box's left edge. Otherwise it
        ' sits 10 pixels from the right: for a 410 panel, Left = GroupBox1.Width - 420.
        If mbRTL Then
            cmbGoto.RightToLeft = RightToLeft.Yes
            panel_NavigationBar.Anchor = AnchorStyles.Left
            panel_NavigationBar.Left = GroupBox1.Left + 10
        Else
            cmbGoto.RightToLeft = RightToLeft.No
            panel_NavigationBar.Anchor = AnchorStyles.Right
            panel_NavigationBar.Left = GroupBox1.Width - panel_NavigationBar.Width - 10
        End If
        ' With the widths above, the controls start at 5, 75, 145, 271 and 341.
        cmdCancel.Left = 5
        cmdPrevious.Left = cmdCancel.Left + cmdCancel.Width + SPACE_BETWEEN_CONTROLS
        cmbGoto.Left = cmdPrevious.Left + cmdPrevious.Width + SPACE_BETWEEN_CONTROLS
        cmdNext.Left = cmbGoto.Left + cmbGoto.Width + SPACE_BETWEEN_CONTROLS
        cmdFinish.Left = cmdNext.Left + cmdNext.Width + SPACE_BETWEEN_CONTROLS
        Me.Refresh()
    End Sub

    Private Function GetButtonWidth(ByVal sText As String, ByVal bShowTextAsToolTip As Boolean) As Integer
        Dim iPixelSize As Integer
        ' A 1x1 bitmap supplies a Graphics object, so text can be measured with the control's font
        ' without drawing anything.
        Dim oBitMap As New Bitmap(1, 1)
        Dim oGraph As Graphics = Graphics.FromImage(oBitMap)
        ' MeasureString returns a Single, which is converted to Integer on assignment.
        iPixelSize = oGraph.MeasureString(sText, Me.Font).Width
        oBitMap.Dispose()
        oBitMap = Nothing
        oGraph.Dispose()
        oGraph = Nothing
        ' In tooltip mode the button never needs to fit the text, so it gets the minimum width.
        If bShowTextAsToolTip Then
            Return miButtonWidthMin
        End If
        ' Adds 4 pixels of padding, then applies the minimum: a measured 50 becomes 54, which is
        ' raised to 64, while 80 becomes 84.
        iPixelSize += 4

        If iPixelSize < miButtonWidthMin Then
            Return miButtonWidthMin
        Else
            Return iPixelSize
        End If
    End Function

End Class
