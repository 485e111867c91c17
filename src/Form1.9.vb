Imports System.IO ' Απαραίτητο για να λειτουργήσουν τα αρχεία !!!
Imports System.Windows.Forms.Control

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
