Option Strict Off
Option Explicit On

Partial Public Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one of them moves any
    ''' Handles-bound event handlers of this class from the old control to the new one, and setting
    ''' it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents lblRange As System.Windows.Forms.Label
    Friend WithEvents lblRangeT As System.Windows.Forms.Label
    Friend WithEvents pnlRange As System.Windows.Forms.Panel
    Friend WithEvents pnlBotton As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblCh_Ch As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    ''' <summary>
    ''' Six numbered labels, 10 to 15, match the six lower channel numbers used in the text box
    ''' names below; channel 16 is never the lower of a pair, so it has no label in this set.
    ''' </summary>
    Friend WithEvents lblCh10 As System.Windows.Forms.Label
    Friend WithEvents lblCh11 As System.Windows.Forms.Label
    Friend WithEvents lblCh12 As System.Windows.Forms.Label
    Friend WithEvents lblCh13 As System.Windows.Forms.Label
    Friend WithEvents lblCh14 As System.Windows.Forms.Label
    Friend WithEvents lblCh15 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each of the seven channels 10 to 16 has its own label and panel pair, one more than the
    ''' label set above, since this set also includes channel 16.
    ''' </summary>
    Friend WithEvents lbl_Ch10 As System.Windows.Forms.Label
    Friend WithEvents PnlCh10 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ch11 As System.Windows.Forms.Label
    Friend WithEvents PnlCh11 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ch12 As System.Windows.Forms.Label
    Friend WithEvents PnlCh12 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ch13 As System.Windows.Forms.Label
    Friend WithEvents PnlCh13 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ch14 As System.Windows.Forms.Label
    Friend WithEvents PnlCh14 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ch15 As System.Windows.Forms.Label
    Friend WithEvents PnlCh15 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Ch16 As System.Windows.Forms.Label
    Friend WithEvents PnlCh16 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The text boxes cover each channel pair once, as a lower triangle: the first number in a name
    ''' is always higher than the second, so channels 10 through 16 give 7 × 6 / 2 = 21 boxes.
    ''' Neither a channel with itself nor a mirrored pair such as Ch10Ch11 has a box, so code that
    ''' holds a pair with the lower channel first must swap the two numbers to find its box.
    ''' </summary>
    Friend WithEvents txtbcCorCoefCh11Ch10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch11 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch11 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch12 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch11 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch12 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch13 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch11 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch12 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch13 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch14 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch10 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch11 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch12 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch13 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch14 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch15 As TestKitCustomControlLib.TestKitTextBox

#Region "Data Members"

    ''' <summary>
    ''' Declared without an initializer, so it holds Nothing until assigned, and any member that
    ''' calls through it depends on that assignment having happened first.
    ''' </summary>
    Private m_APIInterface As APIInterface

    'Num of units in the SR5500 systen
    'max number of units to be supported in the frm design
    'num of channels
    Private m_NumOfChannels As Integer
    'max number of channles to be supported in the frm design
    Private m_MaxNumOfChannelsSupportedInFrm As Integer

    ''' <summary>
    ''' Typed as the general Form rather than a specific form class, so it can hold any form; like
    ''' the field above, it starts as Nothing.
    ''' </summary>
    Private m_frmChild As Form

    'The textbox control that has a lost of focuse
    Private m_txtbcLostFocus As TestKitCustomControlLib.TestKitTextBox

    'A flag fo the OK button has been clicked

    ''' <summary>
    ''' This is declared without an initializer, so it stays Nothing until assigned, and any code
    ''' that disposes it must test it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region 'Data Members

End Class 'frmCorCoefBetweenUnits
