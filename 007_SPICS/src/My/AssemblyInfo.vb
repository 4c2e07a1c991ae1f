Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Runtime.InteropServices

' アセンブリ情報（frmSplash が My.Application.Info から表示する）
<Assembly: AssemblyTitle("SPICS")>
<Assembly: AssemblyDescription("Spare Parts Inventory Control System")>
<Assembly: AssemblyCompany("ZALVERO Co., Ltd.")>
<Assembly: AssemblyProduct("SPICS")>
<Assembly: AssemblyCopyright("Copyright© 2014 ZALVERO Co., Ltd.")>
<Assembly: AssemblyTrademark("CMAXS")>

<Assembly: ComVisible(False)>

<Assembly: AssemblyVersion("5.0.0.0")>
<Assembly: AssemblyFileVersion("5.0.0.0")>

' log4net の設定はアプリケーション構成ファイル(SPICS.exe.config)の log4net セクションから読む
<Assembly: log4net.Config.XmlConfigurator(Watch:=True)>
