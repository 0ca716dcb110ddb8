/*
 * An empty class whose only member is a parameterless constructor.
 */
namespace PluginManager
{
    class Global
    {
        public Global()
        {
        }
    }
}
