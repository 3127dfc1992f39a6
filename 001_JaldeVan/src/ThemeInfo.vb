' The default looks of the templated controls (OblanorPanelWindow, OblanorScrollViewer,
' OblanorTextBox2, OblanorFloatingManager, OblanorFloatingPanel, OblanorFloatingTray) are in
' Themes/Generic.xaml of this assembly.
<Assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)>
