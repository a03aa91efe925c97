Imports System.IO

''' <summary>
''' Paths, session state and helpers shared across the application, including the startup and
''' shutdown handlers.
''' </summary>
Module Glob
    'main ini file
    'Profiles - 
    '[Profile]
    'Name=iRacing Current

    'Engineer/graphicsGroupResults
    'Profile Name, Group Name, iniFileName, NodeName, Quality, useDefault, Reboot, Setting Name, Setting Value

    'Main config file
    'Engineer/physicsResults.txt
    'Profile Name,carName,trackName,fuelResults,handlingResults,tireSettingsResults,tireCompoundResult,tireSelectiontResult


    Friend CR As String = Environment.NewLine
    Friend Const gQt As String = """"
    ''' <summary>
    ''' Read once, when the module is first used, so attaching a debugger later does not change it.
    ''' When passed as AlertUser, error dialogs show only under a debugger.
    ''' </summary>
    Friend IsDebug As Boolean = Debugger.IsAttached

    ''' <summary>
    ''' This is a backslash on Windows.
    ''' </summary>
    Friend Sep As Char = Path.DirectorySeparatorChar

    Friend PathLog As String = String.Concat(My.Application.Info.DirectoryPath, Sep, "iRacingConfig.log")
    ''' <summary>
    ''' Ends with Sep so a file name can be appended directly.
    ''' </summary>
    Friend PathApp As String = String.Concat(My.Application.Info.DirectoryPath, Sep)
    Friend PathAppBackups As String = String.Concat(My.Application.Info.DirectoryPath, Sep, "Backups", Sep)
    Friend PathProfiles As String = String.Concat(PathApp, Sep, "Profiles", Sep)

    ''' <summary>
    ''' The iRacing folder under the user's Documents, e.g. Documents\iRacing\, with a trailing
    ''' separator.
    ''' </summary>
    Friend PathiRacingDocs As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Sep, "iRacing", Sep)

    Friend FileNameAppINI As String = "app.ini" 'main file storing current profile name
    Friend FileNameRendererDX11INI As String = "rendererDX11.ini"
    Friend FileNameCameraINI As String = "camera.ini"
    Friend FileNameCoreINI As String = "core.ini"

    'these settings & variables must be remembered while app is being run
    'always start with BeginEditValue to compare after value has been changed
    Friend BeginEditValue As String = String.Empty 'keep at beginning of edit in case it's a key combination set - when cell value is set after this alters, but move to beginning of a cell edit click
    Friend ProfileIsEdited As Boolean = False 'True after first profile clone or edit so save button is enabled. This is a session variable
    ''' <summary>
    ''' This is core.ProfileName value for each Profile. Use the ProfileName and find the MapN directory for this name to get Core and Setting profile paths
    ''' </summary>
    ''' <remarks>THIS MUST BE SET TO iRacing Current BEFORE SAVING. It's the master directory for iRacing</remarks>
    Friend ProfileSelected As String = String.Empty  'finder refresh profile list
    Friend ProfileiRacingINI As String = "iRacing Current"

    Friend CellEditedColour As Color = Color.Khaki 'save edited values from other users (MainForm) here
    Friend CellEditedSavedColour As Color = Color.LightYellow

    ''' <summary>
    ''' Starts empty. InGameSettingNames builds and returns its own dictionary and does not fill
    ''' this field.
    ''' </summary>
    Friend InGameSettingName As New Dictionary(Of String, String)

    ''' <summary>
    ''' Generic top level process error handler
    ''' </summary>
    ''' <param name="strRoutineName"></param>
    ''' <param name="theError"></param>
    ''' <param name="AlertUser"></param>
    ''' <remarks></remarks>
    Friend Sub GE(ByVal strRoutineName As String, ByVal theError As Exception, Optional AlertUser As Boolean = True)
        ' The outer Try keeps the error handler itself from ever throwing back into its caller.
        Try
            Dim strInnerException As String = String.Empty

            ' When there is no inner exception, strInnerException stays empty and the inner
            ' logging block below is skipped.
            If theError.InnerException IsNot Nothing Then
                strInnerException = theError.InnerException.Message
            End If

            ' This has its own Try so that a dialog which cannot be shown still lets the error be
            ' logged below.
            Try
                If AlertUser Then MessageBox.Show("Uh-oh, an error ocurred (" _
                                                  & strRoutineName _
                                                  & ") - " & vbTab & System.Environment.NewLine & System.Environment.NewLine _
                                                  & theError.Message & vbTab & System.Environment.NewLine _
                                                  & theError.StackTrace & vbTab & System.Environment.NewLine _
                                                  &
                                                  strInnerException, "iRacingConfig Error",
                                                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch
            End Try

            ' IsGE is True so that a failing log write here cannot call GE again.
            Log(DateTime.Now & ": Exception error occurred (" _
                & strRoutineName _
                                & ") - " & theError.Message, True)
            'go through all inner errors -
            Try
                ' Only the first inner exception is logged, along with the outer message and stack
                ' trace. Deeper inner exceptions are not followed.
                If Not String.IsNullOrEmpty(strInnerException) Then
                    Log(DateTime.Now &
                        ": Inner Exception error - " & System.Environment.NewLine & vbTab _
                        & theError.Message & System.Environment.NewLine & vbTab _
                        & theError.StackTrace & System.Environment.NewLine & vbTab _
                        & theError.InnerException.Message, True)
                End If
            Catch
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub Log(ByVal line As String, Optional ByVal IsGE As Boolean = False)
        Try
            ' Callers pass lines without a terminator and one newline is added here, so a line
            ' that already ends in CR leaves a blank line.
            line = line & Environment.NewLine
            ' The temp-folder copy has its own empty Catch, so a failure there never stops the
            ' write to PathLog below.
            Try
                'put here so the app will still operate after update, otherwise the app locks up and won't run
                File.AppendAllText(System.IO.Path.GetTempPath & Sep & "iRacingConfig.log",
                                   line, System.Text.Encoding.UTF8) ': Copy over the original log after update so the app will still operate. AppData\Local\Temp\iRacingConfig.log
                'do this regardless as so many apps will write to this - put back in after upgrade
            Catch
            End Try
            ' Only a failure of this write reaches the outer Catch.
            File.AppendAllText(PathLog, line, System.Text.Encoding.UTF8)
        Catch ex As Exception 'tried to put in file.create above, but it generated a lot of errors on start too (locking?)
            ' GE always passes IsGE True, so a log write that fails while reporting an error is
            ' dropped rather than calling GE again and looping.
            If Not IsGE Then GE("while logging", ex, IsDebug)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps text in double quotes, e.g. abc becomes "abc". Quotes inside the text are left
    ''' unchanged.
    ''' </summary>
    Friend Function Quote(strText As String) As String
        Return gQt & strText & gQt
    End Function

    ''' <summary>
    ''' Builds a new dictionary on every call, keyed by INI key name, with the label shown in the
    ''' game as the value. Add throws on a duplicate key, and the Catch then returns only the
    ''' entries added before it, so keys must stay unique. Keys are case-sensitive.
    ''' </summary>
    Friend Function InGameSettingNames() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)

        Try
            d.Add("AllowTSOSelfShadows", "Object self shadowing")
            d.Add("SelfLitBloom", "Bloom")
            d.Add("NumDynamicCubemaps", "Dynamic Cubemaps")
            d.Add("Distortion", "Distortion") 'or lens distortion?
            d.Add("NumFixedCubemaps", "Fixed Cubemaps")
            d.Add("DNSMFilter", "pcf4 filter")
            d.Add("DNSMNumLights", "Number of lights")
            d.Add("DNSMHeadlightsCastShadows", "Headlights (Night shadow maps)")
            d.Add("DNSMWallsCastShadows", "Walls (Night shadow maps)")
            d.Add("DNSMEnable", "Night shadow maps")
            d.Add("TwoPassTrees", "Two pass trees")
            d.Add("FXAA", "FXAA")
            d.Add("Sharpening", "Sharpening")
            d.Add("HeatHaze", "Heat haze")
            d.Add("DepthOfField", "Depth of field effects")
            d.Add("ShadowMapType", "Shadow maps on everything")
            d.Add("DynamicShadowFilters", "Filter")
            d.Add("DynamicShadowMaps", "Dynamic objs")
            d.Add("VirtualMirrors", "Virtual mirror")
            d.Add("MaxCockpitMirrors", "Cockpit mirrors max")
            d.Add("MirrorDetail", "Higher details in mirrors")
            d.Add("ParticlesSoft", "Soft (Particles)")
            d.Add("ParticlesFullRes", "Full Res (Particles)")
            d.Add("ParticleDetail", "Particles (Detail)")
            d.Add("WeekendDetail", "Event (Detail)")
            d.Add("ObjectDetail", "Objects (Detail)")
            d.Add("GrandstandDetail", "Grandstands (Detail)")
            d.Add("CrowdDetail", "Crowds (Detail)")
            d.Add("PitObjectDetail", "Pit Objects (Detail)")
            d.Add("CarDetail", "Cars (Detail)")
            d.Add("Trilinear", "Trilinear filtering")
            d.Add("MaxAniso", "Anisotropic filtering")
            d.Add("FarTerrain", "Far terrain")
            d.Add("DriverHands", "Show driver arms")
            d.Add("SteeringWheel", "Hide steering wheel")
            d.Add("DynamicTireRendering", "Render dynamic tire data")
            d.Add("DynamicTrackDataRendering", "Render dynamic track data")
            d.Add("ShaderQuality", "Shader quality")
            d.Add("HeadlightLevel", "Headlights (Detail)")
            d.Add("HeadlightsInMirrors", "Headlights on track in mirrors")
            d.Add("CarPaint2048x2048", "2048 x 2048 car textures") 'high texture resolution
            d.Add("CacheSwap3HighResCars", "Video mem swap high-res cars") 'high texture resolution
            d.Add("AAQuality", "AA mode")
            d.Add("AASamples", "AA samples")
            d.Add("LimitFrameRate", "Frame rate") 'limitFrameRate
            d.Add("DesiredFPSLimitBatt", "Limit Batt (Frame rate)") 'DesiredFPSLimitBatt - limit on battery
            d.Add("DesiredFPSLimit", "Limit AC (Frame Rate)") 'DesiredFPSLimit - limit on AC
            d.Add("MaxPreRenderedFrames", "Max prerendered frames")
            d.Add("VerticalSync", "Vertical sync (Frame rate)")
            d.Add("MaxWorkingSetMB_64Bit", "Max system memory to use (MB)")
            d.Add("VidMemMB", "GPU video memory (MB)")
            d.Add("NumMonitors", "Number of screens")
            d.Add("MonitorWidth", "Monitor width including bezel")
            d.Add("ScreenWidth", "Visible width excluding bezel")
            d.Add("ScreenAngles", "Angle between center & side screens")
            d.Add("ReplayRenderModes", "Replay render modes")
            d.Add("devMicrophoneDevName", "Mic (Voice Chat)")
            d.Add("devSPCCDevName", "Device (Spotter)")
            d.Add("devVoiceChatDevName", "Playback (Voice Chat)")
            d.Add("devSpeakerDevName", "Device (Simulation)")
            d.Add("dimensions", "Surround sound")
            d.Add("loudnessAmbient", "Ambient (Sound Levels)")
            d.Add("loudnessCrash", "Crashes (Sound Levels)")
            d.Add("loudnessEngine", "Engines (Sound Levels)")
            d.Add("loudnessSPCC", "Spotter (Sound Levels)")
            d.Add("loudnessTires", "Tires (Sound Levels)")
            d.Add("loudnessVoiceChat", "Chat (Sound Levels)")
            d.Add("loudnessWind", "Wind (Sound Levels)")
            d.Add("rotateWithHeadset", "Rotate with VR headset movement")
            d.Add("voiceChatEnabled", "Enable voice chat")
            d.Add("voiceChatEnabledWhileDriving", "Disable while driving")
            d.Add("voiceChatMuted", "Muted")
            d.Add("voiceChatNotificationStyle", "Notification")
            d.Add("voiceChatSaveToReplay", "Save radio channels to replay")
            d.Add("blackBox", "Display black box")
            d.Add("showRadioControls", "Display radio info")
            d.Add("showSpeedGearControls", "Display driving controls")
            d.Add("showSystemMeters", "Display framerate meter")
            d.Add("showVideoTimer", "Display video timer")
            d.Add("arxDisplayPack", "ARX mode")
            d.Add("enableLogitechARX", "Enable Logitech ARX")
            d.Add("enableFanatecWheelDisplay", "Use Fanatect shift ind")
            d.Add("enableG27WheelDisplay", "Use G27 shoft ind.")
            d.Add("hideCarNum", "Hide car number while testing")
            d.Add("serverTransmitMaxCars", "Max cars")
            d.Add("fullScreen", "Full screen")
            d.Add("border", "Border")
            d.Add("fullScreenHeight", "Resolution (Height if fullscreen)")
            d.Add("fullScreenWidth", "Resolution (Width if fullscreen)")
            d.Add("windowedAlignment", "Align")
            d.Add("windowedHeight", "Resolution (Height if windowed)")
            d.Add("windowedWidth", "Resolution (Width if windowed)")
            d.Add("showSysMessagesWhileDriving", "Show system msgs while driving")
            d.Add("showUserMessagesWhileDriving", "Show chat msgs while driving")
            d.Add("askToSaveOnQuit", "Ask to save replay on [Quit]")
            d.Add("maxFramesToSearchPerUpdate", "Maximum")
            d.Add("spoolingEnabled", "Enable replay spooling")
            ' The map is flat rather than per INI section, so short keys such as enabled, text or
            ' voice get one label wherever they appear.
            d.Add("enabled", "Enable spotter")
            d.Add("reportLapsEnabled", "Report laps enabled")
            d.Add("reportLapsMode_n", "Report laps as time/speed")
            d.Add("text", "Display")
            d.Add("verbosity", "Chattiness")
            d.Add("voice", "Chattiness2")
            d.Add("voicePack", "Voice pack")
            d.Add("deltaBarDisplayDeltabar", "Display Deltabar")
            d.Add("deltaBarDisplayLaps", "Lap data")
            d.Add("deltaBarDisplayRefCar", "Display reference car")
            d.Add("vidCaptureEnable", "Enable video and screen capture")
            d.Add("drivingCamFOV", "Field of view when driving") 'these two are in camera.ini
            d.Add("virtualMirrorFOV", "Virtual mirror FOV")

        Catch ex As Exception
            ' The routine name is empty. With IsDebug as AlertUser, the user sees a dialog only
            ' under a debugger.
            GE("", ex, IsDebug)
        End Try

        Return d
    End Function
End Module
