' Lists named encoding options; their underlying Integer values run 0 through 5 in declaration
' order.
Option Explicit On
Option Strict On

Imports System.Windows.Forms.DialogResult
Imports System.Text
Imports PcdWeldetro_ObjectLibrary

Public Enum EncodingTypeEnum
    [ASCII]
    [UNICODE]
    [UTF7]
    [UTF8]
    [UTF32]
    [ANSI_DEFAULT]
End Enum
