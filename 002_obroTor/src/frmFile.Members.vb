Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class frmFile
    Inherits frmFileBase

    Public Sub New(ByVal language As LanguageInterface, ByVal device As iPhoneDevice, ByVal frmType As FileFormType, ByVal mainForm As MainForm, ByVal deviceManager As MobileDeviceManager)
        MyBase.New()
        Me.Language = language
        Me.mDevice = device
        Me.mfrmType = frmType
        Me.mMainForm = mainForm
        Me.mDeviceManager = deviceManager
    End Sub
End Class
