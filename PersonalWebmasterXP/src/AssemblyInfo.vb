' The tests drive the program's forms through their Friend controls.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PersonalWebmasterXP.Tests")>
