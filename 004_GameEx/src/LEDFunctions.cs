namespace GameEx
{
	/// <summary>
	/// Lights the cabinet controls on the enabled LED boards through the input map: a control's
	/// Single output, or its Red, Green and Blue outputs, on the board the map names.
	/// </summary>
	public class LEDFunctions
	{
		/// <summary>
		/// Lights the controls of a game's profile at the profile's intensities: a profiled
		/// control is lit when its state is on or it is always active; every other output is off.
		/// </summary>
		public void LightControls(string emuName, string gameName)
		{
			Global.Emulators.GetSystemInputMaps(emuName, gameName);
			AllOff();
			foreach (InputMapNode node in Global.InputMaps.InputMap)
			{
				ProfileNode p = node.Profile;
				if (node.Enabled && p.Enabled && (p.State || p.AlwaysActive))
					Light(node, p.Single, p.Red, p.Green, p.Blue);
			}
		}

		/// <summary>Lights every enabled control of the input map at full intensity.</summary>
		public void LightControlsNoProfile()
		{
			AllOff();
			foreach (InputMapNode node in Global.InputMaps.InputMap)
				if (node.Enabled)
					Light(node, 49, 49, 49, 49);
		}

		/// <summary>Lights one control at full intensity, if device is its board or "&lt;All&gt;".</summary>
		public void LightControl(string device, string control)
		{
			foreach (InputMapNode node in Global.InputMaps.InputMap)
				if (node.Enabled && node.Control == control && (device == "<All>" || device == node.Device))
					Light(node, 49, 49, 49, 49);
		}

		private void AllOff()
		{
			if (Global.LEDWiz.Enabled)
				Global.LEDWiz.SetLEDStateAll(false);
			if (Global.PACDrive.Enabled)
				Global.PACDrive.SetLEDStateAll(false);
		}

		private void Light(InputMapNode node, int single, int red, int green, int blue)
		{
			if (node.Device == "LEDWiz" && Global.LEDWiz.Enabled)
			{
				if (node.Type == "RGB")
				{
					SetLEDWiz(node.Id, node.Red, red);
					SetLEDWiz(node.Id, node.Green, green);
					SetLEDWiz(node.Id, node.Blue, blue);
				}
				else
					SetLEDWiz(node.Id, node.Single, single);
			}
			else if (node.Device == "PACDrive" && Global.PACDrive.Enabled)
				Global.PACDrive.SetLEDState(node.Id, node.Single, single > 0);
		}

		private void SetLEDWiz(int id, int output, int intensity)
		{
			Global.LEDWiz.SetLEDIntensity(id, output, intensity);
			Global.LEDWiz.SetLEDState(id, output, intensity > 0);
		}
	}
}
