using System.Windows.Forms;
using Xunit;

public class PluginManagerTests
{
    [Fact]
    public void Smoke()
    {
        Assert.NotNull(Application.StartupPath);
        System.Console.WriteLine("STARTUP " + Application.StartupPath);
    }
}
