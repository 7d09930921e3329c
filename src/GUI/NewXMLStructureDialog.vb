' Lists the root XML structures of one design, which are held as rows of I4IXSP, and lets the user
' create, copy, rename, delete or open them from a grid. Queries are limited to the design held in
' XSDSGN, and the database connection is opened in the Load handler, so both must be in place
' before any button does work. Creating a structure inserts an S row and a companion X row that
' share one XSXMID. It can go on to add N and E nodes built from an output design's areas and
' fields. Copying reads a structure's rows into a tree of StructRow objects and reinserts that
' tree recursively under a new XSXMID, with counter and parentRow carried as state through the
' recursion.
Imports PC_Designer.CLS

Namespace GUI
Partial Public Class NewXMLStructureDialog
    ''' <summary>
    ''' Replaced with a new instance each time the details view opens.
    ''' </summary>
    Private editor As New XMLEditor2()
    ''' <summary>
    ''' XSXMID shared by the rows of the structure being created; while it is 0, the next S save
    ''' takes a fresh one.
    ''' </summary>
    Private _structureXSXMID As Integer = 0
    ''' <summary>
    ''' Reused across actions: it holds the description and XSXMID of the structure being copied, or
    ''' the description and XSID of the row being renamed.
    ''' </summary>
    Private ReadOnly selectedStruct As New XMLStructure()
    ''' <summary>
    ''' Parent of the node InsertAll is writing. It is Nothing while the root is written, which
    ''' gives the root the cloned description and XSPRTID 0.
    ''' </summary>
    Private parentRow As StructRow = Nothing
    ''' <summary>
    ''' Offset added to a node's new XSID to number its X row and its E and A children; it is reset
    ''' to 1 before each N child and after a copy.
    ''' </summary>
    Private counter As Integer = 1
    Public Sub New()
        InitializeComponent()
        ' The main form supplies the regional settings used for captions and message texts.
        m_MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    ''' <summary>
    ''' Design ID; the select, update and delete statements in the dialog only touch rows whose
    ''' XSDSGN equals it.
    ''' </summary>
    Private m_XSDSGN As Integer

    Public Property XSDSGN() As Integer
        Get
            Return m_XSDSGN
        End Get
        Set(ByVal value As Integer)
            m_XSDSGN = value
        End Set
    End Property
    ''' <summary>
    ''' Created and connected in the Load handler; each method that reads or writes I4IXSP goes
    ''' through it.
    ''' </summary>
    Private dataLayer As PC_Designer.CLS.DataLayer
    ''' <summary>
    ''' Target of the copy in progress: its XSXMID goes on every inserted row and its description on
    ''' the root.
    ''' </summary>
    Private clonedStruct As XMLStructure
    ''' <summary>
    ''' Copies the structure named by selectedStruct.XSXMID, so clonedStruct must already be set. X
    ''' rows are not read, because InsertAll writes a new X row for each S node. Rows are indexed by
    ''' XSID. Each row whose parent is in the map is attached to that parent's list for its type (A,
    ''' S or N, E) and dropped from the flat list. What remains are rows with no parent in the set,
    ''' and the first of them is taken as the root.
    ''' </summary>
    Private Sub CopyAll()
        Dim command As String = "select XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID FROM I4IXSP where XSXMID = " & selectedStruct.XSXMID & " AND XSDSGN=" & XSDSGN & " AND XSTYPE <> 'X'"
        Dim rs As ADODB.Recordset = dataLayer.Exec(command)
        rs.MoveFirst()
        Dim list As IList(Of StructRow) = New List(Of StructRow)()
        Dim map As New Dictionary(Of Int32, StructRow)()
        Do While Not rs.EOF
            Dim newRow As New StructRow()
            newRow.XSID = Convert.ToInt32(rs.Fields(0).Value)
            newRow.XSDESC = rs.Fields(1).Value.ToString()
            newRow.XSTYPE = rs.Fields(2).Value.ToString()
            newRow.XSDSGN = Convert.ToInt32(rs.Fields(3).Value)
            newRow.XSXMID = Convert.ToInt32(rs.Fields(4).Value)
            newRow.XSPRTID = Convert.ToInt32(rs.Fields(5).Value)

            list.Add(newRow)
            ' Dictionary.Add throws on a repeated key, so each XSID may appear only once in the
            ' result.
            map.Add(newRow.XSID, newRow)
            rs.MoveNext()
        Loop

        For Each item As KeyValuePair(Of Int32, StructRow) In map

            ' Rows with XSPRTID 0, or whose parent is not among the rows read, stay in the flat
            ' list.
            If item.Value.XSPRTID <> 0 Then
                'get parent
                Dim parentNode As StructRow = Nothing
                map.TryGetValue(item.Value.XSPRTID, parentNode)
                If parentNode IsNot Nothing Then
                    'add to parent
                    Select Case item.Value.XSTYPE
                        Case "A"
                            parentNode.AchildDataSource.Add(item.Value)
                        Case "S", "N"
                            parentNode.NchildDataSource.Add(item.Value)
                        Case "E"
                            parentNode.EchildDataSource.Add(item.Value)

                    End Select

                    ' Only the flat list changes here; the dictionary being iterated is left as it
                    ' was.
                    list.Remove(item.Value)
                End If
            End If
        Next
        Dim rootNode As StructRow = list(0)
        printNode(rootNode)
        InsertAll(rootNode)
        ' InsertAll leaves counter and parentRow at their values from the last node written, so
        ' both are reset for the next copy.
        counter = 1
        parentRow = Nothing
    End Sub

    ''' <summary>
    ''' Writes the tree to the console: it lists each node's E children and visits its N and S
    ''' children recursively; A children are not printed.
    ''' </summary>
    Private Sub printNode(ByVal rootNode As StructRow)
        Console.WriteLine("****************************************************" & rootNode.ToString())
        For Each child As StructRow In rootNode.EchildDataSource
            Console.WriteLine(child)
        Next
        For Each child As StructRow In rootNode.NchildDataSource
            printNode(child)
        Next
    End Sub

    ''' <summary>
    ''' Inserts row and its subtree under clonedStruct.XSXMID, giving every row a new XSID. For
    ''' example, if the design's highest XSID is 100, a root S gets 101, its X row 102, two E
    ''' children 103 and 104, and one A child 105. A following N child then calls GetNextXSID and
    ''' gets 106.
    ''' </summary>
    Private Sub InsertAll(ByVal row As StructRow)
        row.XSID = GetNextXSID()
        Dim XSPRTID As Integer = 0
        ' The root takes the cloned description, for example "Orders_7"; nested nodes keep their
        ' own.
        Dim descrip As String = clonedStruct.XSDESC
        If parentRow IsNot Nothing Then
            XSPRTID = parentRow.XSID
            descrip = row.XSDESC
        End If

        Dim command As String = " INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (" & row.XSID & ",'" & Replace(descrip, "'", "''") & "','" & row.XSTYPE & "'," & row.XSDSGN & "," & clonedStruct.XSXMID & "," & XSPRTID & ");"
        dataLayer.Exec(command)
        ' An S node gets a companion X row with the same description, design and parent, numbered
        ' row.XSID + counter.
        If row.XSTYPE = "S" Then
            Dim sid As Integer = row.XSID + counter
            command = " INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (" & sid & ",'" & Replace(descrip, "'", "''") & "','" & "X"c & "'," & row.XSDSGN & "," & clonedStruct.XSXMID & "," & XSPRTID & ");"
            dataLayer.Exec(command)
            counter += 1
        End If

        Dim index As Integer = 0
        For Each srow As StructRow In row.EchildDataSource
            ' E and A children are not checked against the database. They take row.XSID + counter
            ' in turn, and all of these lie above the maximum read by GetNextXSID.
            srow.XSID = row.XSID + counter
            counter += 1
            ' Each E child is parented to the new XSID just given to row.
            command = " INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (" & srow.XSID & ",'" & Replace(srow.XSDESC, "'", "''") & "','" & srow.XSTYPE & "'," & srow.XSDSGN & "," & clonedStruct.XSXMID & "," & row.XSID
            command &= ");"
            dataLayer.Exec(command)
        Next
        ' A children continue the numbering where the E children stopped.
        For Each srow As StructRow In row.AchildDataSource
            srow.XSID = row.XSID + counter
            counter += 1
            command = " INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (" & srow.XSID & ",'" & Replace(srow.XSDESC, "'", "''") & "','" & srow.XSTYPE & "'," & srow.XSDSGN & "," & clonedStruct.XSXMID & "," & row.XSID
            command &= ");"
            dataLayer.Exec(command)
        Next

        'insert sub nodes
        For Each nrow As StructRow In row.NchildDataSource
            ' Each N child restarts counter at 1 and takes row as parent. Because GetNextXSID
            ' reads the maximum after the earlier inserts, the child's XSID lands above every
            ' number used so far.
            counter = 1
            parentRow = row
            InsertAll(nrow)
        Next

    End Sub

    ''' <summary>
    ''' Returns the design's largest XSID, or 1 when the maximum is empty. Right after an insert,
    ''' this is the XSID of the row just written.
    ''' </summary>
    Private Function GetCurrentXSID(ByVal DesignID As Integer) As Integer
        Dim curxsid As Integer = 1
        Dim rs As ADODB.Recordset = dataLayer.Exec("SELECT MAX (XSID) FROM I4IXSP where XSDSGN =" & DesignID & ";")
        If (Not rs.EOF) AndAlso (Not rs.BOF) Then
            rs.MoveFirst()
        End If
        Do While Not rs.EOF
            If Not String.IsNullOrEmpty((rs.Fields(0).Value.ToString())) Then
                curxsid = Convert.ToInt32(rs.Fields(0).Value.ToString())
            End If
            rs.MoveNext()
            Exit Do
        Loop
        Return curxsid
    End Function

    ''' <summary>
    ''' Computes the next free XSID and the next free XSXMID of a design, each as MAX + 1, or 1 when
    ''' the maximum is empty. For example, a maximum XSID of 40 and a maximum XSXMID of 6 give 41
    ''' and 7.
    ''' </summary>
    Private Sub GetXSID(ByRef maxID As Integer, ByRef maxMID As Integer, ByVal DesignID As Integer)
        maxID = 1
        maxMID = 1
        Dim rs As ADODB.Recordset = dataLayer.Exec("SELECT MAX (XSID) FROM I4IXSP where XSDSGN =" & DesignID & ";")
        If (Not rs.EOF) AndAlso (Not rs.BOF) Then
            rs.MoveFirst()
        End If
        Do While Not rs.EOF
            If Not String.IsNullOrEmpty((rs.Fields(0).Value.ToString())) Then
                maxID = Convert.ToInt32(rs.Fields(0).Value.ToString())
                maxID = maxID + 1

            End If
            rs.MoveNext()
            Exit Do
        Loop
        Dim rs2 As ADODB.Recordset = dataLayer.Exec("SELECT MAX (XSXMID) FROM I4IXSP where XSDSGN =" & DesignID & ";")
        If (Not rs.EOF) AndAlso (Not rs.BOF) Then
            rs2.MoveFirst()
        End If
        Do While Not rs2.EOF
            If Not String.IsNullOrEmpty((rs2.Fields(0).Value.ToString())) Then
                maxMID = Convert.ToInt32(rs2.Fields(0).Value.ToString())
                maxMID = maxMID + 1
            End If
            rs2.MoveNext()
            Return
        Loop
    End Sub

    ''' <summary>
    ''' Like GetXSID, but it keeps the XSID in a range prefixed by the design ID. For design 12, a
    ''' next value of 12046 starts with "12" and is kept. A next value of 10 does not, so it becomes
    ''' 12001, as does an empty maximum. A result of 0 for either value becomes 1.
    ''' </summary>
    Private Sub GetMaxSID(ByRef maxID As Integer, ByRef maxMID As Integer, ByVal DesignID As Integer)
        maxID = 0
        maxMID = 0
        Dim rs As ADODB.Recordset = dataLayer.Exec("SELECT MAX (XSID) FROM I4IXSP where XSDSGN =" & DesignID & ";")
        If (Not rs.EOF) AndAlso (Not rs.BOF) Then
            rs.MoveFirst()
        End If
        Do While Not rs.EOF
            If Not String.IsNullOrEmpty((rs.Fields(0).Value.ToString())) Then
                maxID = Convert.ToInt32(rs.Fields(0).Value.ToString())
                maxID = maxID + 1
                Dim _maxdesignID As String = maxID.ToString()
                If Not _maxdesignID.StartsWith(DesignID.ToString()) Then
                    Dim startID As String = DesignID.ToString() & "001"
                    maxID = Int32.Parse(startID)
                End If

            Else
                Dim startID As String = DesignID.ToString() & "001"
                maxID = Int32.Parse(startID)
            End If


            rs.MoveNext()
            Exit Do
        Loop
        Dim rs2 As ADODB.Recordset = dataLayer.Exec("SELECT MAX (XSXMID) FROM I4IXSP where XSDSGN =" & DesignID & ";")
        If (Not rs.EOF) AndAlso (Not rs.BOF) Then
            rs2.MoveFirst()
        End If
        While Not rs2.EOF
            If Not String.IsNullOrEmpty((rs2.Fields(0).Value.ToString())) Then
                maxMID = Convert.ToInt32(rs2.Fields(0).Value.ToString())
            End If
            maxMID = maxMID + 1
            rs2.MoveNext()
            Exit While
        End While
        If maxID = 0 Then
            maxID = 1
        End If
        If maxMID = 0 Then
            maxMID = 1
        End If


    End Sub

    ''' <summary>
    ''' Returns MAX(XSID) + 1 for the design. InsertAll calls it once per S or N node, so each call
    ''' sees the rows inserted before it.
    ''' </summary>
    Private Function GetNextXSID() As Integer
        Dim maxId As Integer = 0
        Dim maxQuery As [String] = "SELECT MAX (XSID) FROM I4IXSP WHERE XSDSGN=" & XSDSGN & ";"
        Dim maxRs As ADODB.Recordset = dataLayer.Exec(maxQuery)
        maxRs.MoveFirst()
        While Not maxRs.EOF
            maxId = Convert.ToInt32(maxRs.Fields(0).Value.ToString())
            maxId += 1
            maxRs.MoveNext()
            Exit While
        End While
        Return maxId
    End Function

    ''' <summary>
    ''' Builds the target of a copy. Its XSXMID is the design's MAX(XSXMID) + 1, and its description
    ''' is the source's with "_" and that number appended, so copying "Orders" when the highest
    ''' XSXMID is 6 gives "Orders_7". Its XSID is MAX(XSID) + 1.
    ''' </summary>
    Private Function GetClonedStructure(ByVal [structure] As XMLStructure) As XMLStructure
        Dim maxId As Integer = 0
        Dim maxQuery As [String] = "SELECT MAX (XSID) FROM I4IXSP WHERE XSDSGN=" & XSDSGN & ";"
        Dim maxRs As ADODB.Recordset = dataLayer.Exec(maxQuery)
        maxRs.MoveFirst()
        While Not maxRs.EOF
            maxId = Convert.ToInt32(maxRs.Fields(0).Value.ToString())
            maxId += 1
            maxRs.MoveNext()
            Exit While
        End While

        Dim maxMId As Integer = 0
        Dim maxQuery2 As [String] = "SELECT MAX (XSXMID) FROM I4IXSP WHERE XSDSGN=" & XSDSGN & ";"
        Dim maxRs2 As ADODB.Recordset = dataLayer.Exec(maxQuery2)
        maxRs2.MoveFirst()
        While Not maxRs2.EOF
            maxMId = Convert.ToInt32(maxRs2.Fields(0).Value.ToString())
            maxMId += 1
            maxRs2.MoveNext()
            Exit While
        End While

        Dim clstruct As New XMLStructure()
        clstruct.XSXMID = maxMId
        clstruct.XSDESC = [structure].XSDESC & "_" & clstruct.XSXMID
        clstruct.XSID = maxId
        Return clstruct
    End Function

    ''' <summary>
    ''' Opens the editor modally for the selected structure, passing its XSXMID from cell 1 and the
    ''' design ID as strings.
    ''' </summary>
    Private Sub detailsButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        editor = New XMLEditor2()
        Dim selectedRowCollection As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If selectedRowCollection.Count = 0 Then
            Return
        End If
        Dim row As DataGridViewRow = selectedRowCollection(0)
        Dim XmlDesignID As [String] = row.Cells(1).Value.ToString()

        editor.XmlDesignID = XmlDesignID
        editor.XSDESIGN = XSDSGN.ToString()
        editor.ShowDialog(Me)
        ' The list is reloaded, as the editor can rename or remove the root.
        LoadGrid()


    End Sub

    ''' <summary>
    ''' Fills the grid with the design's root S rows in XSXMID order. Other handlers read cell 0 as
    ''' the description, cell 1 as XSXMID and cell 2 as XSID, so the grid's columns must keep that
    ''' order.
    ''' </summary>
    Private Sub LoadGrid()
        Dim rs As ADODB.Recordset = dataLayer.Exec("SELECT XSDESC,XSXMID,XSID FROM I4IXSP WHERE XSPRTID = 0 and XSTYPE = 'S' and XSDSGN = " & XSDSGN & " ORDER BY XSXMID;")
        If (Not rs.EOF) AndAlso (Not rs.BOF) Then
            rs.MoveFirst()
        End If
        Dim list As IList(Of XMLStructure) = New List(Of XMLStructure)()
        While Not rs.EOF
            Dim struct1 As New XMLStructure()
            struct1.XSDESC = rs.Fields(0).Value.ToString()
            struct1.XSXMID = Convert.ToInt32(rs.Fields(1).Value.ToString())
            struct1.XSID = Convert.ToInt32(rs.Fields(2).Value.ToString())
            list.Add(struct1)
            rs.MoveNext()
        End While

        ' With automatic columns off, only the grid's own columns are shown for the bound list.
        dataGridView1.AutoGenerateColumns = False
        dataGridView1.DataSource = list
    End Sub

    ''' <summary>
    ''' Copies the selected structure: the selection supplies the source description and XSXMID,
    ''' GetClonedStructure picks the target, and CopyAll writes the rows.
    ''' </summary>
    Private Sub copyButton_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim selectedRowCollection As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If selectedRowCollection.Count = 0 Then
            Return
        End If
        Dim row As DataGridViewRow = selectedRowCollection(0)
        selectedStruct.XSDESC = row.Cells(0).Value.ToString()
        selectedStruct.XSXMID = Convert.ToInt32(row.Cells(1).Value.ToString())
        ' The clone is built before CopyAll, which reads clonedStruct for each insert.
        clonedStruct = GetClonedStructure(selectedStruct)

        CopyAll()
        LoadGrid()

    End Sub

    ''' <summary>
    ''' Sets captions from the regional settings; column headers are set only when the grid already
    ''' has columns.
    ''' </summary>
    Private Sub Localize()
        Me.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "Caption")
        newButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "NEW")
        copyButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "COPY")
        detailsButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "DETAILS")
        deleteButton.Text = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "Delete")
        If dataGridView1.Columns.Count > 0 Then
            dataGridView1.Columns(0).HeaderText = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "Description")
            dataGridView1.Columns(1).HeaderText = m_MainForm.RegionalSettings.StringOutput(1, 0, "XMLList", "ID")

        End If
    End Sub

    Private Sub NewXMLStructureDialog_Load(ByVal sender As Object, ByVal e As EventArgs)
        Localize()
        ' The connection is created here, so a handler that ran before Load would find dataLayer
        ' unset.
        dataLayer = New DataLayer()
        dataLayer.Connect()


        LoadGrid()
    End Sub
    Private ReadOnly m_MainForm As MainForm

    ''' <summary>
    ''' Creates a structure from a name; a blank name or a cancelled name form does nothing.
    ''' Answering No inserts only the S and X rows at root level. Answering Yes lets the user pick
    ''' an output design and builds a tree from its areas and fields.
    ''' </summary>
    Private Sub newButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim nameForm As New FrmStructureName()
        nameForm.StructureName = ""
        Dim dr As DialogResult = nameForm.ShowDialog(Me)
        If dr = DialogResult.OK AndAlso nameForm.StructureName.Trim() <> "" Then


            Dim optionResult As DialogResult = MessageBox.Show(Me, m_MainForm.RegionalSettings.StringOutput(1, 0, "FrmStructureName", "StructureNameAddMessage"), m_MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesignAreaFields", "ConfirmAssignCaption"), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            If optionResult = DialogResult.No Then
                ' Reset so the S row takes a fresh XSXMID, which the X row then shares.
                _structureXSXMID = 0
                SaveXMLStructure(nameForm.StructureName, 0, "S")
                SaveXMLStructure(nameForm.StructureName, 0, "X")
            Else
                If optionResult <> DialogResult.Yes Then
                    Return
                End If
                Dim frmOutDesignOption As New FrmOutDesignOption()
                Dim dr1 As DialogResult = frmOutDesignOption.ShowDialog(Me)
                If dr1 = DialogResult.Yes Then
                    Dim _designID As Integer = frmOutDesignOption.OutDesignID
                    _structureXSXMID = 0
                    'first save structure
                    Dim xmlID As Integer = SaveXMLStructureForAutoTree(nameForm.StructureName, 0, "S")
                    ' Read just after the S insert, the design's largest XSID is that S row's
                    ' XSID, and the area nodes are parented to it.
                    Dim currentXSID As Integer = GetCurrentXSID(XSDSGN)

                    ' SaveXMLStructureForAutoTree returns the shared XSXMID rather than the new
                    ' XSID, so nodeXSid holds the structure's XSXMID.
                    Dim nodeXSid As Integer = SaveXMLStructureForAutoTree(nameForm.StructureName, 0, "X")

                    Dim outDesign As New OutputDesign()
                    outDesign.DesignCount = 1
                    outDesign.DesignIndex = 1
                    outDesign.InputDesign = XSDSGN
                    outDesign.ShortName = frmOutDesignOption.OutDesignDescription
                    outDesign.Description = ""
                    outDesign.OutputDesign_Renamed = frmOutDesignOption.OutDesignID
                    outDesign.XMLStructureID = nodeXSid
                    Dim result As Integer = outDesign.RecordInsertOneForNewXMLStructure()
                    ' When the insert call returns 0, the record for this input and output design
                    ' pair is updated instead.
                    If result = 0 Then
                        outDesign.RecordUpdateOneForNewXMLStructure(XSDSGN, frmOutDesignOption.OutDesignID)
                    End If

                    'second save for nodes
                    Dim areaFields As New DesignerAreasFields()
                    Dim rsarea As ADODB.Recordset = areaFields.RecordAreaForAutoTree(XSDSGN, frmOutDesignOption.OutDesignID)
                    ' With no areas, the command ends after the S and X rows and the output design
                    ' record have been saved.
                    If rsarea Is Nothing Then
                        Return
                    End If
                    If rsarea.EOF Then
                        Return
                    End If
                    rsarea.MoveFirst()
                    While Not rsarea.EOF
                        Dim areaID As Integer = Int32.Parse(rsarea.Fields(0).Value.ToString())
                        Dim areaName As String = rsarea.Fields(1).Value.ToString()
                        'save area node
                        Dim xid As Integer = SaveXMLStructure(areaName, currentXSID, "N")
                        Dim af As New DesignerAreasFields()
                        Dim rsFields As ADODB.Recordset = af.RecordFieldsForAutoTree(XSDSGN, frmOutDesignOption.OutDesignID, areaID)
                        If rsFields IsNot Nothing Then
                            rsFields.MoveFirst()
                            While Not rsFields.EOF
                                ' Fields whose first column is "0" are skipped and get no E node.
                                If rsFields.Fields(0).Value.ToString() = "0" Then
                                    rsFields.MoveNext()
                                    Continue While
                                End If
                                'save fields node

                                Dim newid As Integer = SaveXMLStructure(rsFields.Fields(1).Value.ToString(), xid, "E")
                                ' Stores the XSID of the new E node against the field, linking the
                                ' field to its node.
                                af.UpdateForAutoTree(XSDSGN, frmOutDesignOption.OutDesignID, areaID, Int32.Parse(rsFields.Fields(0).Value.ToString()), newid)

                                rsFields.MoveNext()
                            End While
                        End If
                        rsarea.MoveNext()

                    End While

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts one row with the next free XSID under parentID and returns that XSID. S and X saves
    ''' fix _structureXSXMID while it is still 0; other types reuse its value. The grid is then
    ''' reloaded, and the row whose XSXMID equals the next free value found before the insert is
    ''' selected. For example, with a maximum XSID of 40, a maximum XSXMID of 6 and _structureXSXMID
    ''' at 0, the S row gets XSID 41 and XSXMID 7, and the X row that follows gets 42 and also 7.
    ''' </summary>
    Private Function SaveXMLStructure(ByVal structureName As String, ByVal parentID As Integer, ByVal XSTYPE As String) As Integer
        Dim maxId As Integer = 0
        Dim maxMId As Integer = 0
        GetXSID(maxId, maxMId, XSDSGN)
        If XSTYPE = "S" OrElse XSTYPE = "X" Then
            ' _structureXSXMID is set only once per structure, so the S row, its X row and every N and E
            ' node saved afterwards share one XSXMID. Callers must reset it to 0 before starting a
            ' new structure.
            If _structureXSXMID = 0 Then
                _structureXSXMID = maxMId
            End If

        End If

        Dim command As String = " INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (" & maxId & ",'" & Replace(structureName, "'", "''") & "','" & XSTYPE & "'," & XSDSGN & "," & _structureXSXMID & "," & parentID & ");"
        dataLayer.Exec(command)
        LoadGrid()
        Dim rowCollection As DataGridViewRowCollection = dataGridView1.Rows
        For Each row As DataGridViewRow In rowCollection
            Dim val As Object = row.Cells(1).Value
            If val IsNot Nothing AndAlso Convert.ToInt32(val) = maxMId Then
                row.Selected = True
                Exit For
            End If
        Next
        Return maxId
    End Function
    ''' <summary>
    ''' Works like SaveXMLStructure, except that only an S save sets _structureXSXMID, and it
    ''' returns _structureXSXMID instead of the new XSID.
    ''' </summary>
    Private Function SaveXMLStructureForAutoTree(ByVal structureName As String, ByVal parentID As Integer, ByVal XSTYPE As String) As Integer
        Dim maxId As Integer = 0
        Dim maxMId As Integer = 0
        GetXSID(maxId, maxMId, XSDSGN)
        If XSTYPE = "S" Then
            If _structureXSXMID = 0 Then
                _structureXSXMID = maxMId
            End If

        End If

        Dim command As String = " INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) Values (" & maxId & ",'" & Replace(structureName, "'", "''") & "','" & XSTYPE & "'," & XSDSGN & "," & _structureXSXMID & "," & parentID & ");"
        dataLayer.Exec(command)
        LoadGrid()
        Dim rowCollection As DataGridViewRowCollection = dataGridView1.Rows
        For Each row As DataGridViewRow In rowCollection
            Dim val As Object = row.Cells(1).Value
            If val IsNot Nothing AndAlso Convert.ToInt32(val) = maxMId Then
                row.Selected = True
                Exit For
            End If
        Next
        Return _structureXSXMID
    End Function


    ''' <summary>
    ''' Writes the selected row's description back to the I4IXSP row with that XSID in this design.
    ''' </summary>
    Private Sub dataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim selectedRowCollection As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If selectedRowCollection.Count = 0 Then
            Return
        End If
        Dim row As DataGridViewRow = selectedRowCollection(0)
        selectedStruct.XSDESC = row.Cells(0).Value.ToString()
        selectedStruct.XSID = Convert.ToInt32(row.Cells(2).Value.ToString())
        Dim command As [String] = " UPDATE I4IXSP set XSDESC = "
        command = command & "'" & Replace(selectedStruct.XSDESC, "'", "''") & "'"
        command &= " where XSID = " & selectedStruct.XSID & " AND XSDSGN=" & XSDSGN & " ;"
        dataLayer.Exec(command)
        ' Reloaded once the edit has ended: a new DataSource while the cell commits commits it again.
        BeginInvoke(New MethodInvoker(AddressOf LoadGrid))
    End Sub

    ''' <summary>
    ''' Deletes every row of the design that carries the selected XSXMID, which covers the root, its
    ''' X row and all its nodes, then waits 500 ms and reloads the grid.
    ''' </summary>
    Private Sub deleteButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectedRowCollection As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If selectedRowCollection.Count = 0 Then
            Return
        End If
        Dim row As DataGridViewRow = selectedRowCollection(0)
        Dim XmlDesignID As [String] = row.Cells(1).Value.ToString()

        Dim command As String = " DELETE FROM I4IXSP where XSXMID = " & XmlDesignID & " AND XSDSGN=" & XSDSGN
        dataLayer.Exec(command)
        System.Threading.Thread.Sleep(500)
        LoadGrid()

    End Sub

    ''' <summary>
    ''' A double-click runs the details action; that handler does not use its arguments.
    ''' </summary>
    Private Sub dataGridView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        detailsButton_Click(Nothing, Nothing)
    End Sub
End Class
End Namespace
