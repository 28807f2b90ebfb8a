namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public static class InteractionExtensions
    {
        /// <summary>
        /// Turns an event-based interaction into a return value. This only works if Execute raises
        /// OnResult synchronously; otherwise default(TResult) comes back. The handler is removed
        /// again once Execute returns.
        /// </summary>
        public static TResult Call<TResult>(this IInteraction<TResult> interaction)
        {
            var result = default(TResult);

            void Handler(TResult answer) => result = answer;

            interaction.OnResult += Handler;
            interaction.Execute();
            interaction.OnResult -= Handler;

            return result;
        }

        /// <summary>
        /// Same as above for interactions that take an input.
        /// </summary>
        public static TResult Call<TInput, TResult>(this IInteraction<TInput, TResult> interaction, TInput input)
        {
            var result = default(TResult);

            void Handler(TResult answer) => result = answer;

            interaction.OnResult += Handler;
            interaction.Execute(input);
            interaction.OnResult -= Handler;

            return result;
        }

    }
}
