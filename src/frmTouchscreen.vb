Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'variables to set which model should be loaded
    'variable to set if a change has been made
    ' switch to tell if the form data is being populated
    ' switch to tell if a password change was successful
    Private ScreenWidth As Integer
    Private ScreenHeight As Integer
    ''' <summary>
    ''' Converting a scaled Single back to Integer is narrowing under Option Strict, and CInt rounds
    ''' halves to even: CInt(2.5!) gives 2 and CInt(3.5!) gives 4.
    ''' </summary>
    Private ScreenScaler As Single
    'holds if the unit includes a rotary encoder
    Private GotRotary As Boolean
    ''' <summary>
    ''' Bitmap and Font hold unmanaged GDI+ resources. An instance replaced in these fields is
    ''' released only when it is disposed or finalized.
    ''' </summary>
    Private GridOverlay As Bitmap
    Private Canvas As Bitmap
    ''' <summary>
    ''' Reference fields here have no initializer and start as Nothing. Each list must be created
    ''' before its first use, or access throws NullReferenceException.
    ''' </summary>
    Private Pages As List(Of mdTSPageHandlers.TSPageStruct) ' list of pages and printer settings for all pages
    Private CurrentPage As mdTSPageHandlers.TSPageStruct
    Private SelectedObjects As List(Of mdTSObjects.TSSelectedObjects) 'array of data used for the selected objects
    Private Images As List(Of mdTSImageHandlers.TSImageStruct) 'holds all of the images available to the apllication
    Private UsedImages As List(Of mdTSImageHandlers.TSUsedImages) ' holds the list of images that have been used in the application
    Private SystemObjects As List(Of mdTSSystemObjects.TSSystemObject) ' holds the system objects included in the application
    Private Scripts As List(Of clsTSDataFileEntry) ' holds the different scripts
    Private MouseIsDown As Boolean ' variable to remember if the mouse is down or not
    ''' <summary>
    ''' Point is a structure, so a copy taken from this field does not follow later changes to it.
    ''' </summary>
    Private MouseLocation As Point ' variable to hold the X and Y position of the mouse cursor
    Private MoveImage As Bitmap ' variable to hold the image that the mouse is currently moving
    Private SelectionAreaActive As Boolean ' variable to hold if the user is making a selection box on screen
    Private SelectionAreaStartX As Integer
    Private SelectionAreaStartY As Integer
    Private SelectionAreaEndX As Integer
    Private SelectionAreaEndY As Integer
    Private DragImage As Bitmap ' variable to hold the image that has been dragged to the screen
    Private DragObj As System.Windows.Forms.Control ' variable to hold control being dragged to the screen
    Private PageBackup As Bitmap ' variable to hold a backup of the page prior to adding the object
    ''' <summary>
    ''' Object IDs stored here are limited to 0 to 65535, while MouseDownOnObjectID is an Integer.
    ''' With default overflow checking, CUShort of a negative or larger value throws
    ''' OverflowException. DragAlign is limited to 0 to 255 in the same way.
    ''' </summary>
    Private DragOverObjectID As UInt16 ' will hold the object ID that is being dragged over in order to check if it is a container element
    Private DragAlign As Byte 'as above
    Private MoveX As Integer
    Private MoveY As Integer
    ''' <summary>
    ''' Starts at 0, which is also a valid first list index, so the default value alone does not
    ''' show that nothing is selected.
    ''' </summary>
    Private SelectedSystemObjectIndex As Integer

    Private SelectedTSEventScript As clsTSDataFileEntry
    Private SelectedTSEventScriptData As List(Of mdTSScriptData.TSScriptData)
    Private SelectedTSActionID As UInt16
    Private SelectedAbsoluteCommandData As LibraryHelpers.strAbsoluteCommandData
    ''' <summary>
    ''' Element widths differ between these ID lists. Byte holds 0 to 255, UInt16 holds 0 to 65535
    ''' and UInt32 holds the full 32-bit range. Option Strict requires an explicit conversion when
    ''' an ID moves between them.
    ''' </summary>
    Private ActionVariableObjectIDList As List(Of Byte)
    Private ActionObjectPageAndObjectIDList As List(Of UInt32)
    Private VariableValueByObjectIDList As List(Of UInt32)
    Private VariableValueByVariableIDList As List(Of UInt16)
    Private ObjectTextByVariableIDList As List(Of UInt16)
    Private ObjectTextByObjectIDList As List(Of UInt32)
    Private TSSettings As frmTSSettings.TSSystemSettings
End Class
