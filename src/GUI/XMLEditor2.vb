Imports PC_Designer.CLS

Namespace GUI
''' <summary>
''' Shows the tree of one XML structure of a design and adds, renames and deletes its nodes. Each
''' change is written to I4IXSP at once, the way NewXMLStructureDialog writes the rows.
''' </summary>
Partial Public Class XMLEditor2
    Private ReadOnly m_MainForm As MainForm
    Private dataLayer As PC_Designer.CLS.DataLayer
    ''' <summary>
    ''' The XSTYPE that Add gives, by position in typeComboBox: node, element, attribute.
    ''' </summary>
    Private Const ChildTypes As String = "NEA"

    ''' <summary>
    ''' Nothing is read here, so the editor can be created before its structure is set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        m_MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    ''' <summary>
    ''' The structure's XSXMID.
    ''' </summary>
    Public Property XmlDesignID As String
    ''' <summary>
    ''' The design (XSDSGN) the structure belongs to.
    ''' </summary>
    Public Property XSDESIGN As String

    Private Sub XMLEditor2_Load(ByVal sender As Object, ByVal e As EventArgs)
        Me.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLEditor2", "Caption")
        addButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLEditor2", "ADD")
        renameButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLEditor2", "RENAME")
        deleteButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "Delete")
        typeComboBox.Items.Clear()
        For Each type As Char In ChildTypes
            typeComboBox.Items.Add(m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLEditor2", type))
        Next
        typeComboBox.SelectedIndex = 0
        dataLayer = New DataLayer()
        dataLayer.Connect()
        LoadTree(Convert.ToInt32(XmlDesignID), Convert.ToInt32(XSDESIGN))
    End Sub

    ''' <summary>
    ''' Hangs every row of the structure under its XSPRTID. The rows with parent 0, the S root and
    ''' its X companion, are the top nodes.
    ''' </summary>
    Private Sub LoadTree(ByVal xmid As Integer, ByVal design As Integer)
        treeView1.Nodes.Clear()
        Dim rs As ADODB.Recordset = dataLayer.Exec("SELECT XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID FROM I4IXSP WHERE XSXMID = ? AND XSDSGN = ? ORDER BY XSID;", xmid, design)
        Dim list As New List(Of StructRow)()
        Dim map As New Dictionary(Of Integer, StructRow)()
        Do While Not rs.EOF
            Dim row As New StructRow()
            row.XSID = Convert.ToInt32(rs.Fields(0).Value)
            row.XSDESC = rs.Fields(1).Value.ToString()
            row.XSTYPE = rs.Fields(2).Value.ToString()
            row.XSDSGN = Convert.ToInt32(rs.Fields(3).Value)
            row.XSXMID = Convert.ToInt32(rs.Fields(4).Value)
            row.XSPRTID = Convert.ToInt32(rs.Fields(5).Value)
            list.Add(row)
            map(row.XSID) = row
            rs.MoveNext()
        Loop
        For Each row As StructRow In list
            Dim parentNode As StructRow = Nothing
            If row.XSPRTID = 0 OrElse Not map.TryGetValue(row.XSPRTID, parentNode) Then Continue For
            Select Case row.XSTYPE
                Case "A"
                    parentNode.AchildDataSource.Add(row)
                Case "E"
                    parentNode.EchildDataSource.Add(row)
                Case Else
                    parentNode.NchildDataSource.Add(row)
            End Select
        Next
        For Each row As StructRow In list
            If row.XSPRTID = 0 Then treeView1.Nodes.Add(NewTreeNode(row))
        Next
        treeView1.ExpandAll()
    End Sub

    Private Function NewTreeNode(ByVal row As StructRow) As TreeNode
        Dim node As New TreeNode(row.XSDESC & " (" & row.XSTYPE & ")")
        node.Tag = row
        For Each child As StructRow In row.AchildDataSource.Concat(row.EchildDataSource).Concat(row.NchildDataSource)
            node.Nodes.Add(NewTreeNode(child))
        Next
        Return node
    End Function

    ''' <summary>
    ''' Asks for a name, starting from the given one; Nothing when cancelled or left blank.
    ''' </summary>
    Private Function AskName(ByVal name As String) As String
        Dim nameForm As New FrmStructureName()
        nameForm.StructureName = name
        If nameForm.ShowDialog(Me) <> DialogResult.OK OrElse nameForm.StructureName.Trim() = "" Then Return Nothing
        Return nameForm.StructureName
    End Function

    ''' <summary>
    ''' Adds a child of the chosen type under the selected S or N row. E, A and X rows stay leaves,
    ''' as copying a structure visits only the children of S and N rows.
    ''' </summary>
    Private Sub addButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        If treeView1.SelectedNode Is Nothing Then Return
        Dim parentRow As StructRow = CType(treeView1.SelectedNode.Tag, StructRow)
        If parentRow.XSTYPE <> "S" AndAlso parentRow.XSTYPE <> "N" Then Return
        Dim name As String = AskName("")
        If name Is Nothing Then Return
        InsertRow(name, ChildTypes.Substring(typeComboBox.SelectedIndex, 1), parentRow)
        LoadTree(parentRow.XSXMID, parentRow.XSDSGN)
    End Sub

    ''' <summary>
    ''' The new row takes the design's highest XSID plus 1 (1 for none), as GetXSID hands it out in
    ''' NewXMLStructureDialog, and the structure's XSXMID.
    ''' </summary>
    Private Sub InsertRow(ByVal name As String, ByVal type As String, ByVal parentRow As StructRow)
        Dim maxId As Integer = 1
        Dim rs As ADODB.Recordset = dataLayer.Exec("SELECT MAX (XSID) FROM I4IXSP where XSDSGN = ?;", parentRow.XSDSGN)
        If Not rs.EOF AndAlso Not IsDBNull(rs.Fields(0).Value) Then maxId = Convert.ToInt32(rs.Fields(0).Value) + 1
        dataLayer.Exec(" INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (?,?,?,?,?,?);", maxId, name, type, parentRow.XSDSGN, parentRow.XSXMID, parentRow.XSID)
    End Sub

    Private Sub renameButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        If treeView1.SelectedNode Is Nothing Then Return
        Dim row As StructRow = CType(treeView1.SelectedNode.Tag, StructRow)
        Dim name As String = AskName(row.XSDESC)
        If name Is Nothing Then Return
        dataLayer.Exec(" UPDATE I4IXSP set XSDESC = ? where XSID = ? AND XSDSGN = ?;", name, row.XSID, row.XSDSGN)
        LoadTree(row.XSXMID, row.XSDSGN)
    End Sub

    ''' <summary>
    ''' Deletes the selected row with everything under it. A top row (the root or its X companion)
    ''' takes the whole structure with it, as the list's Delete does, and closes the editor.
    ''' </summary>
    Private Sub deleteButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        If treeView1.SelectedNode Is Nothing Then Return
        If Not m_MainForm.Messages.Confirmation(Me, m_MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then Return
        Dim row As StructRow = CType(treeView1.SelectedNode.Tag, StructRow)
        If row.XSPRTID = 0 Then
            dataLayer.Exec(" DELETE FROM I4IXSP where XSXMID = ? AND XSDSGN = ?", row.XSXMID, row.XSDSGN)
            Me.Close()
            Return
        End If
        DeleteRows(row)
        LoadTree(row.XSXMID, row.XSDSGN)
    End Sub

    Private Sub DeleteRows(ByVal row As StructRow)
        For Each child As StructRow In row.AchildDataSource.Concat(row.EchildDataSource).Concat(row.NchildDataSource)
            DeleteRows(child)
        Next
        dataLayer.Exec(" DELETE FROM I4IXSP where XSID = ? AND XSDSGN = ?", row.XSID, row.XSDSGN)
    End Sub

End Class
End Namespace
