Option Strict On
Option Explicit On

Imports MJCharConvert_110.ModMain
Imports MJCharConvert_110.ModMJConvert

Partial Public Class MJ601_03


End Class
