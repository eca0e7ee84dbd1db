Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The GDI calls used to play a chart's metafile into the printer's device context.
''' </summary>
Friend NotInheritable Class Win32
    ''' <summary>
    ''' Returns the previous mapping mode, or zero on failure; the viewport extent set below only
    ''' scales output under the isotropic or anisotropic modes.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Friend Shared Function SetMapMode(ByVal hdc As IntPtr, ByVal fnMapMode As Integer) As Integer
    End Function
    ''' <summary>
    ''' lpPoint receives the previous viewport origin, held in the chart library's Point structure.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Friend Shared Function SetViewportOrgEx(ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByRef lpPoint As Gigasoft.ProEssentials.Structs.Point) As Boolean
    End Function
    ''' <summary>
    ''' lpSize receives the previous viewport extents, using the same Point structure.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Friend Shared Function SetViewportExtEx(ByVal hdc As IntPtr, ByVal nXExtent As Integer, ByVal nYExtent As Integer, ByRef lpSize As Gigasoft.ProEssentials.Structs.Point) As Boolean
    End Function
    ''' <summary>
    ''' Takes a handle to a standard Windows metafile, not an enhanced one, and returns False if
    ''' playback fails.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Friend Shared Function PlayMetaFile(ByVal hdc As IntPtr, ByVal hmf As IntPtr) As Boolean
    End Function
End Class
