' Holds a string key, an integer index and a string value as public fields with no methods or
' checks, so callers read and write them directly.
Option Strict Off
Option Explicit On

Public Class clsUserDescription
    '****************************************************************************************************************
    '**
    '** Description : User description class
    '**
    '****************************************************************************************************************

    '============================================================================
    '=
    '= Public variables
    '=
    '============================================================================
    '=============================================
    ' Key
    '=============================================
    Public Key As String
    ''' <summary>
    ''' Stays 0 until a caller sets it, since no constructor assigns any field.
    ''' </summary>
    Public DesIndex As Integer
    Public DistinctData As String

End Class
