' Carries a progress value and a screen position for a progress-change event; inheriting
' CancelEventArgs also gives handlers a Cancel flag that the code raising the event can check
' afterwards.
Imports System.Drawing

Public Class ProgressEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Private _ProgressValue As Integer = 0
    ''' <summary>进度的值</summary>
    Public Property ProgressValue() As Integer
        Get
            Return _ProgressValue
        End Get
        Set(ByVal Value As Integer)
            _ProgressValue = Value
        End Set
    End Property


    ''' <summary>
    ''' 创建进度改变事件参数
    ''' </summary>
    ''' <param name="progressValue">进度的值</param>
    Public Sub New(ByVal progressValue As Integer)
        _ProgressValue = progressValue
    End Sub

    ''' <summary>
    ''' The constructor sets only the progress value, so the position stays Point.Empty, which is
    ''' (0,0), unless a caller assigns it.
    ''' </summary>
    Private _Position As Point = Point.Empty
    ''' <summary>坐标位置</summary>
    Public Property Position() As Point
        Get
            Return _Position
        End Get
        Set(ByVal Value As Point)
            _Position = Value
        End Set
    End Property


End Class
