Imports System.Reflection

' プログラムの名前、著作権、バージョン（スプラッシュと About に表示）
<Assembly: AssemblyTitle("MidarelIT")>
<Assembly: AssemblyCompany("Midarel")>
<Assembly: AssemblyProduct("MidarelIT")>
<Assembly: AssemblyCopyright("Copyright (C) Midarel. All rights reserved.")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
