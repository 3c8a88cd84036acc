Option Explicit On

Imports System
Imports System.Windows.Forms


Partial Public Class DiabetesCare
    Inherits Product
End Class
