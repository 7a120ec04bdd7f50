Imports System.Xml.Serialization


Public Class GroUpClass


    '-------------------------------------------------
    'GroupClass
    '-------------------------------------------------
    Public Group() As Inet         'Group Class
    Public CarList() As Car        '各車の集計リスト
    Public PassWord As String       '管理Pass Word
    '-----------------------------------------------------------------------------------
    'グループ名テーブル
    '-----------------------------------------------------------------------------------
    Public Structure Inet
        Dim No As Integer            '子機の通し番号
        Dim GroupName As String 'Group Name
        Dim IconIndex As Integer     ' Icon Kind 0:通常 1:自車 2:本部

        Dim AreaName As String
    End Structure

    '-----------------------------------------------------------------------------------
    '各子機の集計結果格納テーブル
    '-----------------------------------------------------------------------------------
    Public Structure Car
        Dim No As Integer       '子機の通し番号
        Dim GroupNo As Integer  'Group 番号
        Dim GroupName As String 'Group Name
        Dim SerialNumber1 As String
        Dim SerialNumber2 As String
        '車名かニックネーム

        Dim Car_No As String
        Dim Name As String '名前or車名

        Dim Area As String
        Dim IconIndex As Integer     ' Icon Kind 0:通常 1:自車 2:本部
        Dim AS_Checked As Boolean    ' SELBEMEX LocalUse
        ' Special Use SELBEMEX
        ' Auto Send True
        ' Part Send False
        Dim AS_TimeOut As Boolean
    End Structure

End Class

'-----------------------------------------------------------------------------
Public Class SettingClass
    '-------------------------------------------------
    'Form1 Vairable
    '-------------------------------------------------
    'A端末(Demo Unit) 対応
    '-------------------------------------------------
    '20140321 Add
    '-------------------------------------------------

    '-------------------------------------------------
    Public Foma_STAT() As GPS_State
    '-------------------------------------------------

    Public TempFoma_STAT() As GPS_State
    Public MDB_rSTAT() As GPS_State

    Structure GPS_State
        Dim Serial_Number1 As Integer
        Dim Serial_Number2 As Long
        Dim Guest As Boolean

        '表示データ用
        Dim Gu_GroupNo As Integer
        Dim Gu_IconIndex As Integer  ' Icon Kind 0:通常 1:自車 2:本部
        Dim GroupNo As Integer  'Group 番号　車のみ
        Dim GroupName As String 'Group Name  車のみ
        Dim IconIndex As Integer     ' Icon Kind 0:通常 1:自車 2:本部
        Dim AS_State As String
        Dim Car_No As String
        Dim Aria As String
        Dim Name As String '名前or車名
        Dim AS_StrElementID As String
        Dim AS_Latitude As Long '緯度
        Dim GPS_OK As Boolean           'SELBEMEX　ADD 20150311
        Dim AS_Longitude As Long '経度

        Dim AS_Speed As Integer
        Dim AS_Course As Integer
        Dim AS_Time As Date
        Dim AS_Last_Time As Date

        Dim AS_ALT As Byte
        Dim AS_Distance As Double
        Dim AS_WState As Byte

        Dim AS_jyusho As String
        Dim AS_Jimusho As Boolean
        Dim TCP_State As String

        Dim Lastime As Date
        Dim TOUCHAKU_or_LastSend_Time As Date
    End Structure
End Class
