' Holds one subtitle's timing, text, comments and display settings; its four string fields are
' marshaled as COM BSTRs when the structure is passed to unmanaged code.
Imports System.Runtime.InteropServices

Public Structure Subtitle
    <MarshalAs(UnmanagedType.BStr)> _
    Public TimeIn As String
    <MarshalAs(UnmanagedType.BStr)> _
    Public TimeOut As String
    <MarshalAs(UnmanagedType.BStr)> _
    Public Text As String
    <MarshalAs(UnmanagedType.BStr)> _
    Public Comments As String
    Public Alignment As Integer
    Public Row As Integer
    Public Italic As Boolean
    Public Outline As Integer
    Public selected As Boolean
End Structure
