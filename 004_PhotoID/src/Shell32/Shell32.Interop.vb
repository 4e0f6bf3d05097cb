' Declares the Shell32 Folder automation interface for late-bound COM use, with each member
' reached through the dispatch ID given on it.
Option Strict Off
Option Explicit On

Imports PhotoID
Imports System.Runtime.InteropServices

Namespace Global.Shell32

<ComImport(),
Guid("BBCBDE60-C3FF-11CE-8350-444553540000"),
System.Reflection.DefaultMember("Title"),
TypeIdentifier()>
Public Interface Folder
    ''' <summary>
    ''' Dispatch ID 0 makes Title the object's default member.
    ''' </summary>
    <DispId(0)>
    ReadOnly Property Title As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(1610743812)>
    Function Items() As <MarshalAs(UnmanagedType.Interface)> FolderItems

    ''' <summary>
    ''' Both arguments are passed as VARIANTs, and vOptions may be left out.
    ''' </summary>
    <DispId(1610743816)>
    Sub CopyHere(<[In], MarshalAs(UnmanagedType.Struct)> vItem As Object,
                 <[In], [Optional], MarshalAs(UnmanagedType.Struct)> vOptions As Object)
End Interface

''' <summary>
''' The items that Folder.Items returns. No caller reads them here.
''' </summary>
<ComImport(),
Guid("744129E0-CBE5-11CE-8350-444553540000"),
TypeIdentifier()>
Public Interface FolderItems
End Interface
End Namespace
