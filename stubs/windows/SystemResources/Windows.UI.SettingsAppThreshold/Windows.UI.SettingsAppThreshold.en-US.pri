# Stands in for Windows.UI.SettingsAppThreshold.en-US.pri, the Settings app's resource file.
# Text format read by the makepri stand-in (stubs/makepri/Program.vb): <subtree>/.../<name><TAB><value>.
@map	Windows.UI.SettingsAppThreshold
@lang	en-US
Pages/display	Display
Pages/about	About
Pages/bluetooth	Bluetooth & other devices
Pages/network-wifi	Wi-Fi
Pages/windowsupdate	Windows Update
