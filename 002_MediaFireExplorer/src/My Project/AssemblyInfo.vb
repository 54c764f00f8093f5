' The window tests (tests/MediaFireExplorer.Tests) fill and click the forms' Friend controls.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("MediaFireExplorer.Tests")>
