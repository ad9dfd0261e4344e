<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Panel2
    Inherits VirtualRemoteToolAssist.PanelBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Panel2))
        Me.lblVRTSupportACSwitchOnDetailed = New System.Windows.Forms.Label()
        Me.lblVRTSupportInpTermDetailed = New System.Windows.Forms.Label()
        Me.lblVRTSupportPJDetailed = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblVRTSupportACSwitchOnDetailed
        '
        resources.ApplyResources(Me.lblVRTSupportACSwitchOnDetailed, "lblVRTSupportACSwitchOnDetailed")
        Me.lblVRTSupportACSwitchOnDetailed.Name = "lblVRTSupportACSwitchOnDetailed"
        '
        'lblVRTSupportInpTermDetailed
        '
        resources.ApplyResources(Me.lblVRTSupportInpTermDetailed, "lblVRTSupportInpTermDetailed")
        Me.lblVRTSupportInpTermDetailed.Name = "lblVRTSupportInpTermDetailed"
        '
        'lblVRTSupportPJDetailed
        '
        resources.ApplyResources(Me.lblVRTSupportPJDetailed, "lblVRTSupportPJDetailed")
        Me.lblVRTSupportPJDetailed.Name = "lblVRTSupportPJDetailed"
        '
        'Panel2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblVRTSupportPJDetailed)
        Me.Controls.Add(Me.lblVRTSupportInpTermDetailed)
        Me.Controls.Add(Me.lblVRTSupportACSwitchOnDetailed)
        Me.Name = "Panel2"
        Me.Controls.SetChildIndex(Me.lblVRTSupportACSwitchOnDetailed, 0)
        Me.Controls.SetChildIndex(Me.lblVRTSupportInpTermDetailed, 0)
        Me.Controls.SetChildIndex(Me.lblVRTSupportPJDetailed, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVRTSupportACSwitchOnDetailed As System.Windows.Forms.Label
    Friend WithEvents lblVRTSupportInpTermDetailed As System.Windows.Forms.Label
    Friend WithEvents lblVRTSupportPJDetailed As System.Windows.Forms.Label

End Class
