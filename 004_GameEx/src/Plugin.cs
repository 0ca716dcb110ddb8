namespace GameEx
{
	/// <summary>
	/// The plugin's start: the plugin host lists it by these properties and calls Configure.
	/// </summary>
	public class Plugin
	{
		public string Name { get { return "LED/LCD Plugin"; } }
		public string Version { get { return "1.0"; } }
		public string Author { get { return "GameEx"; } }
		public string Description { get { return "Drives LED boards, LCD displays, speech and samples"; } }

		public void Configure()
		{
			using (Config f = new Config())
				f.ShowDialog();
		}
	}
}
