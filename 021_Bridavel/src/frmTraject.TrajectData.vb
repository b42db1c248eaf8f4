' Gives Traject_Data a constructor that zeroes SP and sizes Xyz, Abc and Rst to three elements and
' Rbt and Posi to six.
Imports devDept.CustomControls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports Bridavel.frmTraject

Partial Public Class frmTraject
    Inherits System.Windows.Forms.Form

    Partial Public Structure Traject_Data
        Public Sub New(dummy As Integer)
            SP = 0
            ReDim Xyz(2)
            ReDim Abc(2)
            ReDim Rbt(5)
            ReDim Rst(2)
            ReDim Posi(5)
        End Sub
    End Structure
End Class
