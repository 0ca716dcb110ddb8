using System;

namespace GameEx
{
	/// <summary>
	/// What a plugin host looks for: the plugin's information and its configuration form.
	/// </summary>
	public class Plugin
	{
		public string Name { get { return "Exit GameEx"; } }
		public string Version { get { return "1.0"; } }
		public string Author { get { return "Alex Sample"; } }
		public string Description { get { return "Exit GameEx using Key/Joy Combo or Password"; } }

		/// <summary>
		/// Shows the form and disposes it; the form saves its settings in Dispose.
		/// </summary>
		public void Configure()
		{
			using (Configuration form = new Configuration())
				form.ShowDialog();
		}
	}
}
