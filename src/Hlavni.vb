Imports PJK

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Hlavni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This field is Public, unlike its neighbour, so code outside this form can read or replace
    ''' the object at any time. It is typed As Object, so callers also reach its members through
    ''' late binding.
    ''' </summary>
    Public p2dAdresa As Object
    Dim p2dSklad As Object

    Private components As System.ComponentModel.IContainer

End Class
