Partial Public Class frmComboExample
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnGetCustInfo As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmComboExample))
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btnGetCustInfo = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(8, 40)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(240, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'btnGetCustInfo
        '
        Me.btnGetCustInfo.Location = New System.Drawing.Point(80, 72)
        Me.btnGetCustInfo.Name = "btnGetCustInfo"
        Me.btnGetCustInfo.Size = New System.Drawing.Size(88, 23)
        Me.btnGetCustInfo.TabIndex = 1
        Me.btnGetCustInfo.Text = "Get Customers"
        '
        'btnQuit
        '
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(176, 72)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.TabIndex = 2
        Me.btnQuit.Text = "&Quit"
        '
        'frmComboExample
        '
        Me.AcceptButton = Me.btnGetCustInfo
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(258, 103)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnGetCustInfo)
        Me.Controls.Add(Me.ComboBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmComboExample"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Combo Load Example"
        Me.ResumeLayout(False)

    End Sub

End Class
