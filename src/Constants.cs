/*
 * Holds shared compile-time constants, currently one limit for recent databases.
 */
namespace StorURL
{
    public static class Constants
    {
        public const int MAX_RECENT_DATABASES = 10;
    }
}
