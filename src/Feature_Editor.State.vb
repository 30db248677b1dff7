' Holds the editor form's state flags, selection indexes and settings, which all start at fixed
' defaults before any event code runs, and pairs them with a constructor that builds the designer
' controls and a Dispose that releases them.
Imports CS2.Cs_utility

Partial Public Class Feature_Editor
   Inherits System.Windows.Forms.Form

    Dim form_closing As Boolean = False
    Dim edit_loaded As Boolean = False
    Dim terrain_loaded As Boolean = False
    Dim curves_loaded As Boolean = False
    Dim TIN_loaded As Boolean = False

    Dim setting_plane As Boolean = False
    Dim setting_offset As Boolean = False

    Dim s_f As Integer = -1
    Dim s_b As Integer = -1
    Dim s_s As Integer = -1

    Dim last_load_feature As e_current_load = e_current_load.none
    Dim test_array As New c_array_point

    Dim a_distance As Double = 5000

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region


End Class
