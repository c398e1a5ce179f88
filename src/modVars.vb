' Holds project-wide public state: one clsItems instance and the RegName, RegSerial and Registered
' values, which start empty and False.
Option Strict On
Option Explicit On

Module modVars
    Public cItems As New clsItems
    Public RegName As String = "", RegSerial As String = "", Registered As Boolean = False
End Module
