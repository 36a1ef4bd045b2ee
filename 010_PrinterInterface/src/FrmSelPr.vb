' Declares an empty FrmSelPr class and imports the printing namespace.
Option Explicit On
Imports System.Drawing.Printing
Public Class FrmSelPr


End Class
