Imports System.Runtime.CompilerServices

' The tests drive the wizard's panels and links, which are Friend.
<Assembly: InternalsVisibleTo("CalviTorRealWeather.Tests")>
