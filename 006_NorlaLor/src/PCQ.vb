' Holds the controls and starting state of a Windows Form that shows virus properties: text boxes
' for name, description and purpose, labels for class, infects, bit rate and AI, slider labels,
' six check boxes, cart labels and a cancel button. Fields hold the colour theme, the item arrays
' for each category, the cost and malice totals, and an antivirus array. The constructor builds
' the controls, and Dispose releases the component container before the base form cleans up.
Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Virus_AI As System.Windows.Forms.Label
    Friend WithEvents Virus_BitRate As System.Windows.Forms.Label
    Friend WithEvents Virus_Infects As System.Windows.Forms.Label
    Friend WithEvents Virus_Class As System.Windows.Forms.Label
    Friend WithEvents lblSort_AI As System.Windows.Forms.Label
    Friend WithEvents Char6 As System.Windows.Forms.CheckBox
    Friend WithEvents Char5 As System.Windows.Forms.CheckBox
    Friend WithEvents Char4 As System.Windows.Forms.CheckBox
    Friend WithEvents Char3 As System.Windows.Forms.CheckBox
    Friend WithEvents Char2 As System.Windows.Forms.CheckBox
    Friend WithEvents Char1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblSort_BitRate As System.Windows.Forms.Label
    Friend WithEvents lblSort_Infects As System.Windows.Forms.Label
    Friend WithEvents lblSort_Class As System.Windows.Forms.Label
    Friend WithEvents lblSort_Purpose As System.Windows.Forms.Label
    Friend WithEvents Virus_Purpose As System.Windows.Forms.TextBox
    Friend WithEvents lblSort_Description As System.Windows.Forms.Label
    Friend WithEvents Virus_Description As System.Windows.Forms.TextBox
    Friend WithEvents lblSort_Name As System.Windows.Forms.Label
    Friend WithEvents Virus_Name As System.Windows.Forms.TextBox
    Friend WithEvents AI_Slider As System.Windows.Forms.Label
    Friend WithEvents BitRate_Slider As System.Windows.Forms.Label
    Friend WithEvents Infects_Slider As System.Windows.Forms.Label
    Friend WithEvents Class_Slider As System.Windows.Forms.Label
    Friend WithEvents OrderCancel As System.Windows.Forms.Button
    Friend WithEvents lblCart3 As System.Windows.Forms.Label
    Friend WithEvents lblCart2 As System.Windows.Forms.Label

    'Form Display Fields
    Private Form_Locked As Boolean = True
    Private strPCQ_MODE As String = "standard"
    Private Query_Filter As String = "Name"
    Private CURRENT_THEME As String = "red"
    ''' <summary>
    ''' Each theme letter prefix has OFF, ON and Over colours, and every OFF colour is Black, so
    ''' only the ON and hover shades differ between themes.
    ''' </summary>
    Private BColor_Button_OFF As Color = Color.Black
    Private BColor_Button_ON As Color = Color.DodgerBlue
    Private BColor_Button_Over As Color = Color.DarkBlue
    Private RColor_Button_OFF As Color = Color.Black
    Private RColor_Button_ON As Color = Color.OrangeRed
    Private RColor_Button_Over As Color = Color.DarkRed
    Private GColor_Button_OFF As Color = Color.Black
    Private GColor_Button_ON As Color = Color.Lime
    Private GColor_Button_Over As Color = Color.DarkGreen


    'Items Shared Variables
    Private Class_Items(3) As sctItems
    Private Infect_Items(5) As sctItems
    Private Bitrate_Items(5) As sctItems
    Private AI_Items(6) As sctItems
    Private Characteristic_Items(6) As sctItems
    Private Virus_Itembin As sctItems
    Private Virus_Malice_Max As Integer = 88

    'These decimals hold the Virus total cost and a virus to be upgrades cost
    Private decVirus_Total_Cost, decVirus_Upgrade_Cost As Decimal

    'Holds the properties of the Generated Virus Script
    Private intScript_Malice As Int16
    ''' <summary>
    ''' Int16 stops at 32767, so with VB's default overflow checking a larger script cost raises
    ''' OverflowException.
    ''' </summary>
    Private intScript_Cost As Int16

    ''' <summary>
    ''' Seven elements, indices 0 to 6.
    ''' </summary>
    Private Antivirus(6) As sctAntivirus

    ''' <summary>
    ''' Calling InitializeComponent here populates the control fields before the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, not during finalization, and the
        ' Nothing check covers a form built without components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is always disposed last, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
