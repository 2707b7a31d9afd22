' Holds the named integer indices for the form's columns and tabs, so the rest of the partial
' class can refer to a column or tab by name instead of a bare number.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType

Imports FarPoint.Win.Spread

Imports GrapeCity.Win.Editors.ComboItem
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.ElementTypes
Imports System.Runtime.InteropServices.WindowsRuntime

Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

#Region "列挙体"

    '--------------------------
    ' 列
    '--------------------------
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Values run consecutively from 0 to 29, so each member equals its zero-based position,
        ''' and inserting a member means renumbering every member after it.
        ''' </summary>
        HenkoFlg = 0
        DelBtn = 1
        Code = 2
        Name1 = 3
        Name2 = 4
        KeisyoNm = 5
        Remark = 6
        AccountItem = 7
        PostNo = 8
        Address1 = 9
        Address2 = 10
        Address3 = 11
        Address4 = 12
        Telno = 13
        FaxNumber = 14
        Mail = 15
        Url = 16
        SirskCd = 17
        SirskRm = 18
        BusinessCode = 19
        BusinessRemark = 20
        UnsouCd = 21
        UnsouRm = 22
        Memo = 23
        UsageType = 24
        UsageTypeName = 25
        RegisteredDate = 26
        UpdatedDate = 27
        Inpman = 28
        ''' <summary>
        ''' Cnter is the last member at 29, giving 30 columns in all.
        ''' </summary>
        Cnter = 29
    End Enum


    '--------------------------
    ' タブ
    '--------------------------
    Public Enum enmTaisyo As Integer
        ''' <summary>
        ''' Itiran is 0 and Individual is 1, so the two tabs are numbered from zero.
        ''' </summary>
        Itiran = 0
        Individual = 1
    End Enum

#End Region


End Class
