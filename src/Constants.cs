namespace StorURL
{
    public static class Constants
    {
        public const int CRAZY_MAX = 10;
    }
}
