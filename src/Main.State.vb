' Holds the Main form's per-instance state: integer indices set to -1, Boolean flags set to False,
' doubles set to 0, two enum fields set to their no and none members, and four helper objects
' created with the form. The constructor builds the designer controls, and Dispose releases the
' designer's component container before the base form cleans up.
Option Strict On
Imports System
Imports System.Math
Imports System.Drawing.Pen
Imports System.Drawing.Graphics
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' npx, npy and the other integer index fields start at -1, outside any zero-based index range.
    ''' </summary>
    Private npx As Integer = -1
    Private npy As Integer = -1
    Private npm As e_move = e_move.no
    Private node_0 As Integer = -1
    Private node_1 As Integer = -1
    Private node_2 As Integer = -1
    Private node_3 As Integer = -1
    Private COGO_cleared As Boolean = False
    Private TIN_in_use As Boolean = False
    Private points_UB As Integer = -1
    ''' <summary>
    ''' These four helpers are created once per form instance and live as long as the form.
    ''' </summary>
    Private intersect As New intersection
    Private par_aer As New parallel_aerial
    Private par_pro As New parallel_profile
    Private d2p_aer As New d2points_aerial
    Private loading As Boolean = False
    Private navigate_restored As Boolean = False
    Private boundry_closed As Boolean = False
    Private lock_mouse As Boolean = False
    Private focus_DA As Boolean = False
    Private co As e_cogo = e_cogo.none
    ''' <summary>
    ''' interval_index is the one index-like field that starts at 5 rather than -1.
    ''' </summary>
    Private interval_index As Integer = 5
    Private Comment_edit_point As Integer = -1
    Private m_comment_start As Integer = -1
    Private m_comment_end As Integer = -1
    Private occupied As Integer = -1
    Private backsight As Integer = -1
    Private foresight As Integer = -1
    Private line1 As Integer = -1
    Private line2 As Integer = -1
    Private t_back_az As Double = 0
    Private t_fore_az As Double = 0
    Private t_distance As Double = 0
    Private t_elevation As Double = 0
    Private t_h_distance As Double = 0
    Private r_anchor As Integer = -1
    Private r_point As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing is True) and only if the
        ' designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
