Partial Class AddMacro
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsmAbortThisMacro As ToolStripMenuItem
    Friend WithEvents tsmSendVirtualKeys As ToolStripMenuItem
    Friend WithEvents cbIgnoreAffixes As CheckBox
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents tsmShowUI As ToolStripMenuItem
    Friend WithEvents cbController As CheckBox
    Friend WithEvents txtController As TextBox
    Friend WithEvents btnController As Button
    Friend WithEvents tsmAddChangeControllers As ToolStripMenuItem
    Friend WithEvents lblDuplicateControllersWarning As Label
    Friend WithEvents TimerRefresh As Timer
End Class
