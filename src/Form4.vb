Imports System.IO.Ports
Imports System.Net.NetworkInformation
Imports System.Data.OleDb
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Drawing2D

''' <summary>
''' Form1 hides this form at startup and shows it from CtrlDToolStripMenuItem_Click.
''' </summary>
Partial Public Class Form4

End Class
