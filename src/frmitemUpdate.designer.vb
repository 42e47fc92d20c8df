<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmitemUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAccode = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTam_Name = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTam_Address1 = New System.Windows.Forms.TextBox()
        Me.txtTam_Address2 = New System.Windows.Forms.TextBox()
        Me.txtTam_Address3 = New System.Windows.Forms.TextBox()
        Me.txtaddress1 = New System.Windows.Forms.TextBox()
        Me.txtaddress2 = New System.Windows.Forms.TextBox()
        Me.txtaddress3 = New System.Windows.Forms.TextBox()
        Me.txtTam_Address4 = New System.Windows.Forms.TextBox()
        Me.txtaddress4 = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(808, 307)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.41401!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.29318!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.2928!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAccode, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTam_Name, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTam_Address1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTam_Address2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTam_Address3, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtaddress1, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtaddress2, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtaddress3, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTam_Address4, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtaddress4, 2, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50112!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50112!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.49813!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.49813!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50112!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.49813!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.00225!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(808, 307)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 38)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Accode"
        '
        'txtAccode
        '
        Me.txtAccode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAccode.Enabled = False
        Me.txtAccode.Location = New System.Drawing.Point(95, 4)
        Me.txtAccode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAccode.Name = "txtAccode"
        Me.txtAccode.Size = New System.Drawing.Size(351, 29)
        Me.txtAccode.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.BtnSave, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.BtnExit, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(143, 232)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 71.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(303, 71)
        Me.TableLayoutPanel2.TabIndex = 10
        '
        'BtnSave
        '
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnSave.Location = New System.Drawing.Point(3, 4)
        Me.BtnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(145, 63)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "&Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnExit
        '
        Me.BtnExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnExit.Location = New System.Drawing.Point(154, 4)
        Me.BtnExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(146, 63)
        Me.BtnExit.TabIndex = 1
        Me.BtnExit.Text = "E&xit"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(452, 42)
        Me.txtName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(353, 29)
        Me.txtName.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 38)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tamil Name"
        '
        'txtTam_Name
        '
        Me.txtTam_Name.Font = New System.Drawing.Font("TAU_Elango_Mullai", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTam_Name.Location = New System.Drawing.Point(95, 42)
        Me.txtTam_Name.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTam_Name.Name = "txtTam_Name"
        Me.txtTam_Name.Size = New System.Drawing.Size(351, 32)
        Me.txtTam_Name.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 21)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Address"
        '
        'txtTam_Address1
        '
        Me.txtTam_Address1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTam_Address1.Font = New System.Drawing.Font("TAU_Elango_Mullai", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTam_Address1.Location = New System.Drawing.Point(95, 80)
        Me.txtTam_Address1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTam_Address1.Name = "txtTam_Address1"
        Me.txtTam_Address1.Size = New System.Drawing.Size(351, 32)
        Me.txtTam_Address1.TabIndex = 5
        '
        'txtTam_Address2
        '
        Me.txtTam_Address2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTam_Address2.Font = New System.Drawing.Font("TAU_Elango_Mullai", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTam_Address2.Location = New System.Drawing.Point(95, 118)
        Me.txtTam_Address2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTam_Address2.Name = "txtTam_Address2"
        Me.txtTam_Address2.Size = New System.Drawing.Size(351, 32)
        Me.txtTam_Address2.TabIndex = 6
        '
        'txtTam_Address3
        '
        Me.txtTam_Address3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTam_Address3.Font = New System.Drawing.Font("TAU_Elango_Mullai", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTam_Address3.Location = New System.Drawing.Point(95, 156)
        Me.txtTam_Address3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTam_Address3.Name = "txtTam_Address3"
        Me.txtTam_Address3.Size = New System.Drawing.Size(351, 32)
        Me.txtTam_Address3.TabIndex = 7
        '
        'txtaddress1
        '
        Me.txtaddress1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtaddress1.Enabled = False
        Me.txtaddress1.Location = New System.Drawing.Point(452, 80)
        Me.txtaddress1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtaddress1.Name = "txtaddress1"
        Me.txtaddress1.Size = New System.Drawing.Size(353, 29)
        Me.txtaddress1.TabIndex = 10
        '
        'txtaddress2
        '
        Me.txtaddress2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtaddress2.Enabled = False
        Me.txtaddress2.Location = New System.Drawing.Point(452, 118)
        Me.txtaddress2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtaddress2.Name = "txtaddress2"
        Me.txtaddress2.Size = New System.Drawing.Size(353, 29)
        Me.txtaddress2.TabIndex = 11
        '
        'txtaddress3
        '
        Me.txtaddress3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtaddress3.Enabled = False
        Me.txtaddress3.Location = New System.Drawing.Point(452, 156)
        Me.txtaddress3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtaddress3.Name = "txtaddress3"
        Me.txtaddress3.Size = New System.Drawing.Size(353, 29)
        Me.txtaddress3.TabIndex = 12
        '
        'txtTam_Address4
        '
        Me.txtTam_Address4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTam_Address4.Font = New System.Drawing.Font("TAU_Elango_Mullai", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTam_Address4.Location = New System.Drawing.Point(95, 194)
        Me.txtTam_Address4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTam_Address4.Name = "txtTam_Address4"
        Me.txtTam_Address4.Size = New System.Drawing.Size(351, 32)
        Me.txtTam_Address4.TabIndex = 8
        '
        'txtaddress4
        '
        Me.txtaddress4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtaddress4.Enabled = False
        Me.txtaddress4.Location = New System.Drawing.Point(452, 194)
        Me.txtaddress4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtaddress4.Name = "txtaddress4"
        Me.txtaddress4.Size = New System.Drawing.Size(353, 29)
        Me.txtaddress4.TabIndex = 13
        '
        'frmitemUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 307)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.Name = "frmitemUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAccode As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtTam_Name As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTam_Address1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTam_Address2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTam_Address3 As System.Windows.Forms.TextBox
    Friend WithEvents txtaddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtaddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtaddress3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTam_Address4 As System.Windows.Forms.TextBox
    Friend WithEvents txtaddress4 As System.Windows.Forms.TextBox
End Class
