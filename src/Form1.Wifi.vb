Imports System.IO ' Απαραίτητο για να λειτουργήσουν τα αρχεία !!!
Imports System.Windows.Forms.Control

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "Wifi"

    ''' <summary>
    ''' Groups a point, a neighbours string and a date into one value, and assigning the structure
    ''' copies all three fields.
    ''' </summary>
    Public Structure NodeRecord
        Dim Location As Point
        Dim neighbours As String
        Dim dotime As Date
    End Structure
#End Region

End Class
