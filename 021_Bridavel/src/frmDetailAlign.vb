' Declares part of a Windows Forms form's state: designer components, labels, a mouse flag,
' preview entities, block-reference children and a shared form reference.
Imports devDept.Eyeshot.Entities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDetailAlign
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

    Public MouseBtnFlg As Boolean
    Private PreviewEnt As List(Of Entity)
    Private CheckBtnStr As String
    ''' <summary>
    ''' Created with the form; PreviewEnt instead starts as Nothing.
    ''' </summary>
    Private m_ChildrenList As List(Of BlockReference) = New List(Of BlockReference)

#Region "Get/Set"
    Private Shared _instance As frmDetailAlign
#End Region

End Class
