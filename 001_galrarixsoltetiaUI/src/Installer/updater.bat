@echo off
rem Update launcher: the start copies it beside the settings; MDIPrincipal_Load runs it with the downloaded setup.
start "" %1
