Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class PureProtect
    Inherits Product

End Class
