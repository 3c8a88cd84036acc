Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class YoungGenius
    Inherits Product

End Class
