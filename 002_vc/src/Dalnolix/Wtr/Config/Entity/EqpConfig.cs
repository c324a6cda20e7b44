/*
 * Empty abstract base for device configurations; WtrConfig derives from it.
 */
namespace Dalnolix.Wtr.Config.Entity;

public abstract class EqpConfig
{
	public EqpConfig()
	{
	}
}
