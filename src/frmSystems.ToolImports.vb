Imports Systems.Systems.Owner
Imports Systems.Tools.ReadWrite_Tools
Imports Systems.Tools.Database_Tools
Imports Systems.ToolsNET.ReadWrite_ToolsNET
Imports SPB.SPAnalysis.Tools

Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

End Class
