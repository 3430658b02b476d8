' Declares shared state for part of the main window class: PowerShell runspace pools and result
' collections, Azure tenant, subscription and resource-group identifiers, tree nodes, token expiry
' times, and several grid columns and controls. Everything is held in public or Friend fields with
' no logic, so any method of the form can read or replace it. Each value stays Nothing or its
' type's default until something assigns it.
Imports System.Collections.ObjectModel
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports Azure.Identity
Imports Azure.Core
Imports Azure

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public AZrs As Runspaces.RunspacePool
    Public AZrsJob As Runspaces.RunspacePool

    Public PSresults As Collection(Of PSObject)
    Public results As Collection(Of PSObject)

    Public AZContext As Collection(Of PSObject)

    Public AZToken As String

    Public strTenantID As String
    Public strtenantName As String
    Public strSubscriptionID As String
    Public strSubscriptionName As String
    Public strLocation As String
    Public strSSRG As String
    Public strSSRGID As String
    Public strMasterRG As String
    Public strMasterRGID As String
    Public strWVDRG As String
    Public strWVDRGID As String
    Public strConfig As String
    Public strUMIsubject As String
    ''' <summary>
    ''' Unlike the other string fields, which start as Nothing, this one starts empty, so string
    ''' methods can be called on it before it is set without a null check.
    ''' </summary>
    Public strUMIResourceID As String = ""


    Public servpidv As String

    Public aznode As TreeNode
    Public ssnode As TreeNode
    Public SShotsnode As TreeNode
    Public VMsnode As TreeNode
    Public imagesnode As TreeNode
    Public autonode As TreeNode
    Public MSSnode As TreeNode
    Public Masternode As TreeNode

    Public lastloadtree As Date


    Public vmsizes As Collection(Of PSObject)

    Public rowcollection As DataGridViewRow

    Public currdir As String

    Public AZDomain As String
    Public RunningJobs As Integer

    Public strusername As String



    Public authrecord As AuthenticationRecord

    ''' <summary>
    ''' Declared with Dim at class level, so it is private to the form, unlike the public fields
    ''' above.
    ''' </summary>
    Dim ticks As String

    ''' <summary>
    ''' DateTimeOffset is a value type, so both expiry fields hold DateTimeOffset.MinValue until a
    ''' value is assigned.
    ''' </summary>
    Public ARMtokenexpires As DateTimeOffset
    Public AZTokenExpires As DateTimeOffset

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets methods of the form attach to these controls' events through Handles
    ''' clauses, and reassigning a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents VSSVMSize As DataGridViewTextBoxColumn
    Friend WithEvents VMUptoDate As DataGridViewTextBoxColumn
    Friend WithEvents WVDStatus As DataGridViewTextBoxColumn
    Friend WithEvents LogonsEnabled As DataGridViewTextBoxColumn
    Friend WithEvents SessionCount As DataGridViewTextBoxColumn
    Friend WithEvents WVDName As DataGridViewTextBoxColumn
    Friend WithEvents PrefDelEntraDevice As CheckBox
    Friend WithEvents Label127 As Label
    Friend WithEvents Label131 As Label
    Friend WithEvents LabARMExp As Label
    Friend WithEvents Label135 As Label
    Friend WithEvents Label134 As Label
    Friend WithEvents Label132 As Label
    Friend WithEvents LabAADExp As Label
    Friend WithEvents PrefDelADDeviceProxy As CheckBox
    Friend WithEvents Label136 As Label
    Friend WithEvents LabelADProxy As Label
    Friend WithEvents ButtonSyncEntraConnect As Button
    Friend WithEvents PrefDelADDNS As CheckBox
    Friend WithEvents Label137 As Label
    Friend WithEvents WVDResetAgent As ToolStripMenuItem
    Friend WithEvents VSSDisableAVDLogons As Label

End Class
