''' <summary>
''' The example's window: the Scene fills it, the toolbars and the look-from box are handed the
''' Scene, the Controller gets the Scene and the toolbars that drive it, and a small input box and
''' status line answer the Controller's events.
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Declared WithEvents; the Scene's events are wired with AddHandler in MainForm_Load, because
    ''' the Controller's methods take no sender argument.
    ''' </summary>
    Private WithEvents m_Scene As New Scene
    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive the Controller's input-box, status and UI
    ''' events from construction on.
    ''' </summary>
    Private WithEvents m_Controller As New Controller
    Private ReadOnly m_tsMain As New tsMain
    Private ReadOnly m_tsExec As New tsExec
    Private ReadOnly m_tsInfo As New tsInfo
    Private ReadOnly m_tsLookFrom As New tsLookFrom
    Private ReadOnly m_tsRendering As New tsRendering
    Private ReadOnly m_tsZoom As New tsZoom
    Private ReadOnly m_gbLookFrom As New gbLookFrom
    Private ReadOnly m_cboCommand As New ComboBox
    Private ReadOnly m_lblInput As New Label
    Private WithEvents m_txtInput As New TextBox
    Private WithEvents m_chkInput As New CheckBox
    Private WithEvents m_cboInput As New ComboBox
    Private ReadOnly m_chkContinue As New CheckBox With {.Text = "Continue", .AutoSize = True}
    Private ReadOnly m_lblStatus As New ToolStripStatusLabel
    Private ReadOnly m_lblResult As New ToolStripStatusLabel
    Private ReadOnly m_lblCursor As New ToolStripStatusLabel
    ' True while the host itself writes the input box, so that only typed text goes to Show
    Private m_bHostText As Boolean

    Public Sub New()
        Text = "BelriZo example"
        ClientSize = New Size(1000, 700)
        ' The form sees key presses before the focused child, so Escape reaches MainForm_KeyDown
        ' even while the input box has focus.
        KeyPreview = True

        m_Scene.Dock = DockStyle.Fill
        m_gbLookFrom.Dock = DockStyle.Right
        m_gbLookFrom.Width = 160
        m_gbLookFrom.Text = "Look from"

        Dim pnlTools As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        pnlTools.Controls.AddRange({m_tsMain, m_tsExec, m_tsZoom, m_tsRendering, m_tsLookFrom, m_tsInfo})

        m_cboCommand.DropDownStyle = ComboBoxStyle.DropDownList
        ' The list holds the enum names themselves, so Command_Chosen can turn the chosen text
        ' back into a CMD with Enum.Parse, and each enum value appears here.
        m_cboCommand.Items.AddRange([Enum].GetNames(GetType(Controller.CMD)))
        m_cboCommand.Width = 180
        m_lblInput.AutoSize = True
        m_txtInput.Width = 240
        m_chkInput.AutoSize = True
        m_chkInput.Visible = False
        m_cboInput.DropDownStyle = ComboBoxStyle.DropDownList
        m_cboInput.Visible = False
        Dim pnlInput As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 32}
        pnlInput.Controls.AddRange({m_cboCommand, m_chkContinue, m_lblInput, m_txtInput, m_chkInput, m_cboInput})
        ' SelectionChangeCommitted runs on a user's choice and not when code sets the selection.
        AddHandler m_cboCommand.SelectionChangeCommitted, AddressOf Command_Chosen

        Dim stsStatus As New StatusStrip
        stsStatus.Items.AddRange({m_lblStatus, m_lblResult, m_lblCursor})

        ' WinForms docks controls in reverse order of this list, so the Scene, listed first, is
        ' docked last and fills only the space that the right box, input panel, toolbars and
        ' status strip leave.
        Controls.AddRange({m_Scene, m_gbLookFrom, pnlInput, pnlTools, stsStatus})
    End Sub

    ''' <summary>
    ''' The Scene is initialised before any toolbar, the look-from box or the Controller receives
    ''' it, and the Controller has its Scene before the toolbars that drive it receive the
    ''' Controller.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_Scene.Init()
        m_tsInfo.SetScene(m_Scene)
        m_tsLookFrom.SetScene(m_Scene)
        m_tsRendering.SetScene(m_Scene)
        m_tsZoom.SetScene(m_Scene)
        m_gbLookFrom.SetScene(m_Scene)
        m_Controller.SetScene(m_Scene)
        m_tsMain.SetController(m_Controller)
        m_tsExec.SetController(m_Controller)
        ' the Scene's mouse events go to the Controller, which has no sender parameter
        AddHandler m_Scene.OnMouseSetObjFilterForSelect, Sub(s, bZeroDim, bCurve, bSurf, bVolume, bExtra) m_Controller.MouseSetObjFilterForSelect(bZeroDim, bCurve, bSurf, bVolume, bExtra)
        AddHandler m_Scene.OnMouseSelectedAll, Sub(s, bOnlyVisible) m_Controller.MouseSelectedAll(bOnlyVisible)
        AddHandler m_Scene.OnMouseDeselectedAll, Sub(s) m_Controller.MouseDeselectedAll()
        AddHandler m_Scene.OnMouseSelectedObj, Sub(s, nId, bLast) m_Controller.MouseSelectedObj(nId, bLast)
        AddHandler m_Scene.OnMouseSelectedColor, Sub(s, nId) m_Controller.MouseSelectedColor(nId)
        AddHandler m_Scene.OnMouseSelectedPart, Sub(s, nId) m_Controller.MouseSelectedPart(nId)
        AddHandler m_Scene.OnMouseSelectedLayer, Sub(s, nId) m_Controller.MouseSelectedLayer(nId)
        AddHandler m_Scene.OnMouseSelectedPath, Sub(s, nId, bHaltOnFork) m_Controller.MouseSelectedPath(nId, bHaltOnFork)
        ' The fourth argument is always True for picks that come from the mouse.
        AddHandler m_Scene.OnMouseSelectedPoint, Sub(s, ptP, nSep, nId) m_Controller.MouseSelectedPoint(ptP, nSep, nId, True)
        AddHandler m_Scene.OnMouseMoveSelPoint, Sub(s, ptP) m_Controller.MouseMoveInSelectionPoint(ptP)
        AddHandler m_Scene.OnMousePointFromSelection, Sub(s, nId, ptP, nAux) m_Controller.SetPointFromSelection(nId, ptP, nAux)
        ' what the Scene and the Controller report for the host goes to the status line
        AddHandler m_Scene.OnShowDistance, Sub(s, sText) m_lblResult.Text = sText
        AddHandler m_Scene.OnCursorPos, Sub(s, sText) m_lblCursor.Text = sText
        AddHandler m_Scene.OnMouseAnalyzed, Sub(s, nId) m_lblResult.Text = "Analyzed: " & nId
        AddHandler m_Scene.OnCloseAnalyze, Sub(s) m_tsInfo.btnAnalyze.Checked = False
        AddHandler m_Scene.OnCloseGetDist, Sub(s) m_tsInfo.btnGetDist.Checked = False
        ' On success the status shows the file name with ": ok"; on failure it shows only the
        ' error text.
        AddHandler m_Controller.OnExecutedScript, Sub(s, sFile, bOk, sErr) m_lblResult.Text = If(bOk, sFile & ": ok", sErr)
        AddHandler m_Controller.OnOpenProject, Sub(s, sFile, bOk) ShowOutcome("Open", sFile, bOk)
        AddHandler m_Controller.OnSavedProject, Sub(s, sFile, bOk) ShowOutcome("Save", sFile, bOk)
        AddHandler m_Controller.OnImportedProject, Sub(s, sFile, bOk) ShowOutcome("Import", sFile, bOk)
        AddHandler m_Controller.OnExportedProject, Sub(s, sFile, bOk) ShowOutcome("Export", sFile, bOk)
        ' These calls come after every handler is attached, so anything they raise already reaches
        ' the status line and the input box.
        m_Controller.SetUseCustomColors(True, "Colors", "Custom")
        m_Controller.SetCommandLog(True, Path.GetTempPath(), "BelriZo.Example.cmd.log")
        m_Controller.NewProject(True)
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing goes ahead only when ManageModified returns True; a cancelled close never
        ' reaches FormClosed, so the Scene is terminated only once the window really closes.
        e.Cancel = Not m_Controller.ManageModified()
    End Sub

    Private Sub MainForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_Scene.Terminate()
    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then m_Controller.ResetStatus()
    End Sub

    Private Sub Command_Chosen(sender As Object, e As EventArgs)
        ' The item is always one of the enum names loaded in the constructor, so the parse
        ' matches.
        Dim nCmd As Controller.CMD = CType([Enum].Parse(GetType(Controller.CMD), CStr(m_cboCommand.SelectedItem)), Controller.CMD)
        ' The commands that act on what the host names take it from the input box: its text, and
        ' its integer value or -1 (none); DELETE erases the selection when no id is typed.
        Dim sTarget As String = m_txtInput.Text
        Dim nTarget As Integer
        ' Worked cases: text "42" gives 42 for any command; "abc" or an empty box gives -1, or
        ' GDB_ID.SEL for DELETE. The raw text still goes to SetLastString unchanged.
        If Not Integer.TryParse(sTarget, nTarget) Then nTarget = If(nCmd = Controller.CMD.DELETE, GDB_ID.SEL, -1)
        Select Case nCmd
            ' Only these commands receive the box's string and integer; any other command runs
            ' with whatever last values the Controller already holds.
            Case Controller.CMD.EXECLINE, Controller.CMD.GRID, Controller.CMD.SETCURRPARTLAYER, Controller.CMD.SELECTPARTLAYEROBJ,
                 Controller.CMD.DESELECTPARTLAYEROBJ, Controller.CMD.RELOCATEPARTLAYEROBJ, Controller.CMD.COPYPARTLAYEROBJ,
                 Controller.CMD.SHOW, Controller.CMD.HIDE, Controller.CMD.SETNAME, Controller.CMD.SETINFO,
                 Controller.CMD.SELECTGROUP, Controller.CMD.CHANGESTATUS, Controller.CMD.DELETE
                m_Controller.SetLastString(sTarget)
                m_Controller.SetLastInteger(nTarget)
        End Select
        ' The continue flag is set before the command starts.
        If m_chkContinue.Checked Then m_Controller.SetContinue()
        m_Controller.ExecuteCommand(nCmd)
        ' Focus returns to the box, which m_txtInput_TextChanged requires before it forwards
        ' typing to the Controller.
        m_txtInput.Focus()
    End Sub

#Region "Input box"
    ''' <summary>
    ''' The check box is shown only for a non-empty label, the combo is emptied so AddInputBoxCombo
    ''' builds a fresh list, and the text is cleared with m_bHostText raised so the clearing is not
    ''' sent to Show.
    ''' </summary>
    Private Sub m_Controller_PrepareInputBox(sTitle As String, sLabel As String, sCheckLabel As String, bShowCombo As Boolean, bShowBtn As Boolean) Handles m_Controller.PrepareInputBox
        m_lblInput.Text = sTitle & ": " & sLabel
        m_chkInput.Text = sCheckLabel
        m_chkInput.Visible = sCheckLabel <> ""
        m_cboInput.Items.Clear()
        m_cboInput.Visible = bShowCombo
        m_bHostText = True
        m_txtInput.Clear()
        m_bHostText = False
    End Sub

    Private Sub m_Controller_SetInputBoxText(sText As String) Handles m_Controller.SetInputBoxText
        m_bHostText = True
        m_txtInput.Text = sText
        m_bHostText = False
        ' The proposed value is selected, so typing replaces it instead of appending to it.
        m_txtInput.SelectAll()
    End Sub

    Private Sub m_Controller_SetInputBoxCheck(bCheck As Boolean) Handles m_Controller.SetInputBoxCheck
        m_chkInput.Checked = bCheck
    End Sub

    Private Sub m_Controller_AddInputBoxCombo(sText As String, bSelected As Boolean) Handles m_Controller.AddInputBoxCombo
        ' Items.Add returns the new item's index; selecting it raises SelectedIndexChanged, which
        ' passes that index to the Controller.
        Dim nInd As Integer = m_cboInput.Items.Add(sText)
        If bSelected Then m_cboInput.SelectedIndex = nInd
    End Sub

    Private Sub m_txtInput_KeyDown(sender As Object, e As KeyEventArgs) Handles m_txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The key is consumed here and not passed on to the text box.
            e.SuppressKeyPress = True
            ' The raw text goes to the Controller, which reads it by the input type it set for the
            ' current step.
            m_Controller.Done(m_txtInput.Text)
        End If
    End Sub

    Private Sub m_txtInput_TextChanged(sender As Object, e As EventArgs) Handles m_txtInput.TextChanged
        ' Both guards are needed: Focused skips changes made while the user is elsewhere, and
        ' m_bHostText skips the host's own writes made while the box has focus.
        If m_txtInput.Focused AndAlso Not m_bHostText Then m_Controller.Show(m_txtInput.Text)
    End Sub

    Private Sub m_chkInput_CheckedChanged(sender As Object, e As EventArgs) Handles m_chkInput.CheckedChanged
        ' This fires for SetInputBoxCheck too, so a value set by the Controller is sent straight
        ' back to it.
        m_Controller.SetLastBoolean(m_chkInput.Checked)
    End Sub

    Private Sub m_cboInput_SelectedIndexChanged(sender As Object, e As EventArgs) Handles m_cboInput.SelectedIndexChanged
        ' The index follows the order in which AddInputBoxCombo added the items; for example, the
        ' third item added gives 2.
        m_Controller.SetLastInteger(m_cboInput.SelectedIndex)
    End Sub
#End Region

#Region "Status line"
    Private Sub m_Controller_OutputInfo(sender As Object, sText As String) Handles m_Controller.OutputInfo
        m_lblStatus.Text = sText
    End Sub

    Private Sub ShowOutcome(sWhat As String, sFile As String, bOk As Boolean)
        ' Example: "Save", "a.prj", False gives "Save a.prj: failed".
        m_lblResult.Text = sWhat & " " & sFile & If(bOk, ": ok", ": failed")
    End Sub

    Private Sub m_Controller_UpdateUI(sender As Object, bReloadUI As Boolean) Handles m_Controller.UpdateUI
        Dim sFile As String = m_Controller.GetCurrFile()
        ' The same label that OutputInfo writes is overwritten here; for an unnamed modified
        ' project it reads "(new project) *", and for a saved unmodified one it is just the file
        ' path.
        m_lblStatus.Text = If(sFile = "", "(new project)", sFile) & If(m_Controller.GetModified(), " *", "")
    End Sub
#End Region

End Class
