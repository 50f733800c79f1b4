''' <summary>
''' Shows a dialog that lists the given ids, plus a final "None" row with id -1, and lets the user
''' pick one of them. Each row holds its id in a SelMulItem, and the ListBox displays the text that
''' item's ToString returns. A change of selection clears the mark on the previous id, sets it on
''' the new one and redraws. Closing clears the last mark and redraws again, but m_nCurrEnt keeps
''' its value, so GetId still returns it after an OK, a double-click or an Escape.
''' </summary>
Public Class SelectMulti

    Private m_vId As List(Of Integer)
    Private m_nCurrEnt As Integer

    Public Sub New(ByVal vId As List(Of Integer))

        ' questa chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        m_vId = vId
    End Sub

    Private Sub SelectMulti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.ListBox1.BeginUpdate()

        If (Not IsNothing(m_vId)) Then
            For Each nId In m_vId
                Dim bSel = OblanorIsSelectedObj(nId)
                Dim sType As String = String.Empty
                OblanorGetTitle(nId, sType)
                Dim sDescr As String = String.Empty
                Dim sName As String = String.Empty
                If (OblanorGetName(nId, sName)) Then
                    ' With name Box, type Solid, id 12 and a selected object, the row reads "Box*
                    ' (Solid 12)"; without a name the row falls back to "Solid* 12".
                    sDescr = sName + (If(bSel, "* (", " (")) + sType + " " + nId.ToString + ")"
                Else
                    sDescr = sType + (If(bSel, "* ", " ")) + nId.ToString
                End If
                Dim item = New SelMulItem(sDescr, nId)
                Me.ListBox1.Items.Add(item)
            Next
        End If

        Dim itemNone = New SelMulItem("None", -1)
        Me.ListBox1.Items.Add(itemNone)
        Me.ListBox1.EndUpdate()

        ' This is reset to -1 before row 0 is selected, because that selection raises
        ' SelectedIndexChanged, which first clears the mark on m_nCurrEnt. With an empty or
        ' Nothing list, row 0 is "None".
        m_nCurrEnt = -1
        Me.ListBox1.SelectedIndex = 0

    End Sub

    Private Sub SelectMulti_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        OblanorResetMark(m_nCurrEnt)
        OblanorDraw()
    End Sub

    Public Function GetId() As Integer
        Return m_nCurrEnt
    End Function

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Escape Then
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        OblanorResetMark(m_nCurrEnt)
        ' This late-bound read works because every item added to the list is a SelMulItem.
        m_nCurrEnt = ListBox1.SelectedItem.m_nId
        OblanorSetMark(m_nCurrEnt)
        OblanorDraw()
    End Sub

    Private Class SelMulItem
        Public m_sTitle As String
        Public m_nId As Integer

        Public Sub New(ByVal sTitle As String, ByVal nId As Integer)
            Me.m_sTitle = sTitle
            Me.m_nId = nId
        End Sub

        Public Overrides Function ToString() As String
            Return m_sTitle
        End Function
    End Class

End Class
