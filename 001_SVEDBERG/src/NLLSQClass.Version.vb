' Declares the confidence-search modes and graph display options used by NLLSQClass, and turns a
' single-precision version number into a dotted "level.revision.batch" string.
Imports System
Imports MyControls
Imports System.Math
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Security.Permissions
Imports LarcomAndYoung.Windows.Forms
Partial Public Class NLLSQClass


    Enum ConfidenceSearchEnum
        VectorOnly = 0
        VectorAndAxes = -1
        FullFit = 1
        ''' <summary>
        ''' With no explicit value, BootstrapSigma follows FullFit as 2, and the next three members
        ''' take 3, 4 and 5.
        ''' </summary>
        BootstrapSigma
        BootstrapSearch
        MonteCarloSigma
        MonteCarloSearch
    End Enum


    Structure GraphOptionsStructure
        Dim SpreadResiduals As Boolean
        Dim PointStylesVaried As Boolean
        Dim ColorsVaried As Boolean
        Dim DisplayEveryN As Boolean
        Dim N As Integer
        Dim ShowSingleScan As Boolean
        Dim ScanChoice As Integer
        Dim SuppressLegend As Boolean
        Dim ShowExtraData As Boolean
        Dim ExtraData(,) As Single
        Dim ExtraLabel As String
        Dim AdjustData As Boolean
        Dim ResidualsBitmapped As Boolean
        Dim UseRainbowColors As Boolean
        Dim CycleLineTypes As Boolean
        Dim BitmapInColor As Boolean
        Dim LegendMax As Integer
    End Structure

#Region "Numeric ONLY textbox functions"

    Function VersionToString(ByVal version As Single) As String
        Dim VersionLevel As Integer
        Dim VersionRevision As Integer
        Dim VersionBatch As Integer

        ' Version 3.1.1.x
        VersionLevel = Fix(version)
        ' Each part is one decimal digit: for 3.11, Fix(31.1) minus 30 gives revision 1.
        VersionRevision = Fix(10 * version) - Fix(10.0F * VersionLevel)
        ' CInt rounds 100 * version to the nearest whole number instead of truncating it, so a
        ' product just under 311 still counts as 311; 311 - 300 - 10 gives batch 1, and the result
        ' is "3.1.1".
        VersionBatch = CInt(100 * version) - Fix(100.0F * VersionLevel) - Fix(10.0F * VersionRevision)

        Return Format(VersionLevel, "") & "." & Format(VersionRevision, "") & "." & Format(VersionBatch, "")

    End Function

#End Region


End Class
