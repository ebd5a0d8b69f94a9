' Declares part of the main window class: menu items and a separator held as designer-managed
' fields, plus a few fields for form state. Because the class is Partial, these declarations merge
' at compile time with the rest of TopForm. Option Strict On forbids implicit narrowing
' conversions and late binding throughout this file.
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere attach through Handles clauses, and assigning a new item
    ''' to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents AddCurveAfterMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FreeRotateMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleUsingTwoPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadaFenFacebookPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadaFenTwitterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadaFenStoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CleanLettersOfMultipleChildObjectsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetAddStichesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapInsideOutsideSatinLineMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSVGFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignPointToGridMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetEndOffsetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

	''' <summary>
	''' Uninitialized fields start as False or 0 when the form is constructed.
	''' </summary>
	Public IsOverHighlightedActive As Boolean
	Public LastControlChange As Integer

	Public LetterIDBeingModified As Integer

	''' <summary>
	''' Dim at class level makes this field Private, so only TopForm can use it.
	''' </summary>
	Dim m_ChildFormNumber As Integer
	Public CreatingDocument As Boolean
End Class
