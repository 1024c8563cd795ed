' Holds references to the controls of a Telerik ribbon window, such as trees, grids, buttons and
' text blocks. WithEvents lets methods of class M handle these controls' events through Handles
' clauses.
Imports System.Windows.Controls
Imports Telerik.Windows.Controls

Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these fields, not just this window.
    ''' </summary>
    Friend WithEvents Opstree As RadTreeView
    Friend WithEvents FilesTree As ToolItem.xTree
    Friend WithEvents UpperInfoGraph As Border
    Friend WithEvents ToolsGrid As Grid
    Friend WithEvents UpperInfoGraphClearButton As RadButton
    Friend WithEvents ManageGrid As Grid
    Friend WithEvents OpsInfoGraph As Border
    Friend WithEvents OpsInfoGraphClearButton As RadButton
    Friend WithEvents ActivationModeAnn As TextBlock
    Friend WithEvents DateTb As TextBlock
    Friend WithEvents DateTBculture As TextBlock
    Friend WithEvents ClockTb As TextBlock
    Friend WithEvents Logo As ContentControl
    Friend WithEvents VersionBlock As TextBlock
    Friend WithEvents TitleBlock As TextBlock
    Friend WithEvents TitleBlockCopy As TextBlock
    Friend WithEvents DemoTextblock As TextBlock

End Class
