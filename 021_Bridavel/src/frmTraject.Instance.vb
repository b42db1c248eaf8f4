' Hands out one shared trajectory form through Instance, building a new one whenever none exists
' or the last was disposed, and gives each new form empty point, line and edge-number lists.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports System.Math

Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports Core.CoreData
Imports Core.CorePLC
Imports Core.CoreTau
Imports devDept.Geometry
Imports devDept.Serialization
Imports devDept.Eyeshot.Translators
Imports Bridavel.CoreROSsock
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.ComTypes
Imports System.ComponentModel
Imports ClosedXML.Excel


Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    Public WithEvents lstPos As Windows.Forms.ListBox
    Public WithEvents imgPos As Windows.Forms.ImageList


    Public Shared ReadOnly Property Instance() As frmTraject
        Get
            ' Once a form is closed it is disposed, so this check makes the next call build a
            ' fresh form instead of returning the unusable old one.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTraject()
            End If
            Return _instance
        End Get
    End Property
    Public Sub New()

        InitializeComponent()

        ' 初期化処理は必要な場合はここへ追加します。

        m_StartFlg = False

        ' The lists are created in the constructor, so a form rebuilt by Instance starts with
        ' empty lists.
        m_TrajectList = New List(Of Traject_Data)
        m_RealTimeTrajectList = New List(Of Traject_Data)

        MidP_List = New List(Of Traject_Data)

        lstPos_List = New List(Of Traject_Data)

        LineEntList = New List(Of Line)
        RealTimeLineEntList = New List(Of Line)

        EdgeNumList = New List(Of Integer)

        RealTimeAxisLineEntList = New List(Of Line)

    End Sub

End Class
