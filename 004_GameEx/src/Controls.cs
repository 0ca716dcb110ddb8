namespace GameEx
{
	/// <summary>
	/// The cabinet's controls, named as MAME names its inputs. The names are the input map's rows,
	/// in this order, and the keys of the profile files.
	/// </summary>
	public static class Controls
	{
		public class ControlNode
		{
			public string Name;

			public ControlNode(string name)
			{
				Name = name;
			}
		}

		public static ControlNode[] ControlArray = new ControlNode[]
		{
			new ControlNode("P1_START"), new ControlNode("P1_BUTTON1"), new ControlNode("P1_BUTTON2"), new ControlNode("P1_BUTTON3"),
			new ControlNode("P1_BUTTON4"), new ControlNode("P1_BUTTON5"), new ControlNode("P1_BUTTON6"), new ControlNode("P1_BUTTON7"),
			new ControlNode("P1_BUTTON8"), new ControlNode("P2_START"), new ControlNode("P2_BUTTON1"), new ControlNode("P2_BUTTON2"),
			new ControlNode("P2_BUTTON3"), new ControlNode("P2_BUTTON4"), new ControlNode("P2_BUTTON5"), new ControlNode("P2_BUTTON6"),
			new ControlNode("P2_BUTTON7"), new ControlNode("P2_BUTTON8"), new ControlNode("COIN1"), new ControlNode("COIN2")
		};
	}
}
