<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmVbLinqDemo : Inherits Form

    ''' <summary>
    ''' Field initializers, including the Northwind data context and the NwindObj instance, run
    ''' before this body, so both exist before any control is created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. On the finalizer path they
        ' may already be finalized.
        If disposing Then
            ' The ToolTip was constructed with this container, so disposing the container also
            ' releases ttVbLinq.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths and releases the controls held in the Controls
        ' collection.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVbLinqDemo))
        Me.txtXML = New System.Windows.Forms.TextBox
        Me.cmdLiteralXMLNamespace = New System.Windows.Forms.Button
        Me.btnCreateFromNwind = New System.Windows.Forms.Button
        Me.txtTime = New System.Windows.Forms.TextBox
        Me.lblTime = New System.Windows.Forms.Label
        Me.btnCreateXmlFiles = New System.Windows.Forms.Button
        Me.cmdPopulateObjects = New System.Windows.Forms.Button
        Me.chkTest = New System.Windows.Forms.CheckBox
        Me.chkJoins = New System.Windows.Forms.CheckBox
        Me.chkOrderBy = New System.Windows.Forms.CheckBox
        Me.ttVbLinq = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnXmlFromJoins = New System.Windows.Forms.Button
        Me.btnOpenDlinq = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtXML
        '
        Me.txtXML.Location = New System.Drawing.Point(12, 12)
        Me.txtXML.Multiline = True
        Me.txtXML.Name = "txtXML"
        Me.txtXML.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtXML.Size = New System.Drawing.Size(609, 443)
        Me.txtXML.TabIndex = 3
        Me.txtXML.Tag = " q"
        '
        'cmdLiteralXMLNamespace
        '
        Me.cmdLiteralXMLNamespace.Location = New System.Drawing.Point(12, 461)
        Me.cmdLiteralXMLNamespace.Name = "cmdLiteralXMLNamespace"
        Me.cmdLiteralXMLNamespace.Size = New System.Drawing.Size(141, 23)
        Me.cmdLiteralXMLNamespace.TabIndex = 2
        Me.cmdLiteralXMLNamespace.Text = "Literal XML (Namespaces)"
        Me.ttVbLinq.SetToolTip(Me.cmdLiteralXMLNamespace, "Display an XML document with four imported namespaces/qualifiers")
        Me.cmdLiteralXMLNamespace.UseVisualStyleBackColor = True
        '
        'btnCreateFromNwind
        '
        Me.btnCreateFromNwind.Location = New System.Drawing.Point(175, 461)
        Me.btnCreateFromNwind.Name = "btnCreateFromNwind"
        Me.btnCreateFromNwind.Size = New System.Drawing.Size(142, 23)
        Me.btnCreateFromNwind.TabIndex = 4
        Me.btnCreateFromNwind.Text = "Literal XML (from DLinq)"
        Me.ttVbLinq.SetToolTip(Me.btnCreateFromNwind, "Generate a complex XML document from literals with values supplied by DLinq." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Demostrates use o" & _
                "f EntitySets and EntityRefs for lookup operations.")
        Me.btnCreateFromNwind.UseVisualStyleBackColor = True
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(566, 463)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(55, 20)
        Me.txtTime.TabIndex = 6
        Me.txtTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(483, 466)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(85, 13)
        Me.lblTime.TabIndex = 7
        Me.lblTime.Text = "Elapsed Time, s:"
        '
        'btnCreateXmlFiles
        '
        Me.btnCreateXmlFiles.Location = New System.Drawing.Point(12, 492)
        Me.btnCreateXmlFiles.Name = "btnCreateXmlFiles"
        Me.btnCreateXmlFiles.Size = New System.Drawing.Size(141, 23)
        Me.btnCreateXmlFiles.TabIndex = 8
        Me.btnCreateXmlFiles.Text = "Create Nwind XML Files"
        Me.ttVbLinq.SetToolTip(Me.btnCreateXmlFiles, resources.GetString("btnCreateXmlFiles.ToolTip"))
        Me.btnCreateXmlFiles.UseVisualStyleBackColor = True
        '
        'cmdPopulateObjects
        '
        Me.cmdPopulateObjects.Location = New System.Drawing.Point(175, 492)
        Me.cmdPopulateObjects.Name = "cmdPopulateObjects"
        Me.cmdPopulateObjects.Size = New System.Drawing.Size(142, 23)
        Me.cmdPopulateObjects.TabIndex = 9
        Me.cmdPopulateObjects.Text = "Populate Nwind Objects"
        Me.ttVbLinq.SetToolTip(Me.cmdPopulateObjects, resources.GetString("cmdPopulateObjects.ToolTip"))
        Me.cmdPopulateObjects.UseVisualStyleBackColor = True
        '
        'chkTest
        '
        Me.chkTest.AutoSize = True
        Me.chkTest.Checked = True
        Me.chkTest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTest.Location = New System.Drawing.Point(350, 496)
        Me.chkTest.Name = "chkTest"
        Me.chkTest.Size = New System.Drawing.Size(86, 17)
        Me.chkTest.TabIndex = 10
        Me.chkTest.Text = "Display Data"
        Me.ttVbLinq.SetToolTip(Me.chkTest, "Mark to display selected data from NWind" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "XML documents or applicaiton objects.")
        Me.chkTest.UseVisualStyleBackColor = True
        '
        'chkJoins
        '
        Me.chkJoins.AutoSize = True
        Me.chkJoins.Location = New System.Drawing.Point(446, 496)
        Me.chkJoins.Name = "chkJoins"
        Me.chkJoins.Size = New System.Drawing.Size(72, 17)
        Me.chkJoins.TabIndex = 11
        Me.chkJoins.Text = "Use Joins"
        Me.ttVbLinq.SetToolTip(Me.chkJoins, "Mark to substititute joins for nested LineItems iterators." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Will be very slow for Nwind application objects.)")
        Me.chkJoins.UseVisualStyleBackColor = True
        '
        'chkOrderBy
        '
        Me.chkOrderBy.AutoSize = True
        Me.chkOrderBy.Location = New System.Drawing.Point(531, 496)
        Me.chkOrderBy.Name = "chkOrderBy"
        Me.chkOrderBy.Size = New System.Drawing.Size(95, 17)
        Me.chkOrderBy.TabIndex = 12
        Me.chkOrderBy.Text = "Order By Desc"
        Me.ttVbLinq.SetToolTip(Me.chkOrderBy, "Mark to apply Order By Descending operator" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to LineItems.")
        Me.chkOrderBy.UseVisualStyleBackColor = True
        '
        'btnXmlFromJoins
        '
        Me.btnXmlFromJoins.Location = New System.Drawing.Point(12, 524)
        Me.btnXmlFromJoins.Name = "btnXmlFromJoins"
        Me.btnXmlFromJoins.Size = New System.Drawing.Size(141, 23)
        Me.btnXmlFromJoins.TabIndex = 13
        Me.btnXmlFromJoins.Text = "XML Doc from Joins"
        Me.btnXmlFromJoins.UseVisualStyleBackColor = True
        '
        'btnOpenDlinq
        '
        Me.btnOpenDlinq.Location = New System.Drawing.Point(486, 520)
        Me.btnOpenDlinq.Name = "btnOpenDlinq"
        Me.btnOpenDlinq.Size = New System.Drawing.Size(135, 23)
        Me.btnOpenDlinq.TabIndex = 15
        Me.btnOpenDlinq.Text = "Open DLinq Grid Form"
        Me.btnOpenDlinq.UseVisualStyleBackColor = True
        '
        'frmVbLinqDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 556)
        Me.Controls.Add(Me.btnOpenDlinq)
        Me.Controls.Add(Me.btnXmlFromJoins)
        Me.Controls.Add(Me.chkOrderBy)
        Me.Controls.Add(Me.chkJoins)
        Me.Controls.Add(Me.chkTest)
        Me.Controls.Add(Me.cmdPopulateObjects)
        Me.Controls.Add(Me.btnCreateXmlFiles)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.btnCreateFromNwind)
        Me.Controls.Add(Me.cmdLiteralXMLNamespace)
        Me.Controls.Add(Me.txtXML)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmVbLinqDemo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Visual Basic LINQ January 2006 Technical Preview Test Harness - LINQ/XLinq"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses attach to these fields, and each handler binds when
    ''' InitializeComponent assigns the field its control.
    ''' </summary>
    Friend WithEvents txtXML As System.Windows.Forms.TextBox
    Friend WithEvents cmdLiteralXMLNamespace As System.Windows.Forms.Button
    Friend WithEvents btnCreateFromNwind As System.Windows.Forms.Button
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents btnCreateXmlFiles As System.Windows.Forms.Button
    Friend WithEvents cmdPopulateObjects As System.Windows.Forms.Button
    Friend WithEvents chkTest As System.Windows.Forms.CheckBox
    Friend WithEvents chkJoins As System.Windows.Forms.CheckBox
    Friend WithEvents chkOrderBy As System.Windows.Forms.CheckBox
    Friend WithEvents ttVbLinq As System.Windows.Forms.ToolTip
    Friend WithEvents btnXmlFromJoins As System.Windows.Forms.Button
    Friend WithEvents btnOpenDlinq As System.Windows.Forms.Button

#End Region

    ''' <summary>
    ''' The data context is built from the NwindConn setting when the form is constructed.
    ''' </summary>
    Private dbNwind As New Nwind.Northwind(My.Settings.NwindConn)
    Private objNwind As New NwindObjs.NwindObj
    ''' <summary>
    ''' Strips "bin\Debug" from the startup path so that files resolve against the project folder
    ''' during a debug run. From any other folder the path is left unchanged. It ends with a
    ''' directory separator, so file names are joined straight to it.
    ''' </summary>
    Private strPath As String = Replace(Application.StartupPath, "bin\Debug", "") & IO.Path.DirectorySeparatorChar
    Private SWatch As New Stopwatch

    ''' <summary>
    ''' This field stays Nothing until something assigns a Customers instance to it, and any Handles
    ''' CustEvent handler receives events only from that moment.
    ''' </summary>
    Friend WithEvents CustEvent As Nwind.Customers

    Private Sub cmdLiteralXMLNamespace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLiteralXMLNamespace.Click
        ' The click handler only forwards the click, so the document building and display happen
        ' in SalesOrderLiteralWithNamespaces.
        SalesOrderLiteralWithNamespaces()
    End Sub

    ''' <summary>
    ''' End stops the whole application, including the grid form hidden behind this one.
    ''' </summary>
    Private Sub frmVbLinqDemo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub btnOpenDlinq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDlinq.Click
        ' Hiding rather than closing keeps FormClosed, and so End, from running.
        Me.Hide()
        ' The My.Forms default instance is created on first access and reused on later clicks, so
        ' the grid form keeps its state while this form is hidden.
        frmVbDlinqGrids.Show()
    End Sub

End Class
